Public Class PortalTests

    Private ReadOnly provider As New SqlDataProvider()

    <Fact>
    Public Sub OptInEmailsAndTheirCategoryChoicesAreAddedUpdatedAndReadBack()
        provider.ExecuteSQL("INSERT INTO dnn_DynamicForms_OptInCategory VALUES (UUID(), 601, 'News'), (UUID(), 601, 'Offers'), (UUID(), 602, 'Other')")
        Dim categories As List(Of Object) = Column(provider.GetOptInCategoriesByPortal(601), "OptInCategoryID")
        provider.AddOptInEmail("Ann", "Lee", "ann@example.org", 0, 601)
        provider.AddOptInEmail("Ben", "Lee", "ben@example.org", 0, 601)
        Dim ann As Guid = Column(provider.GetOptInEmailByEmailAddress("ann@example.org", 601), "OptInEmailID").Single()
        provider.UpdateOptInEmail(ann, "Ann", "Lee", "ann@example.org", "1", "601")
        Assert.Equal({CObj(1)}, Column(provider.GetOptInEmailByID(ann), "IsVerified"))

        provider.AddOptInCategoryEmail(categories(0), 1, ann)
        provider.AddOptInCategoryEmail(categories(1), 1, ann)
        provider.AddOptInCategoryEmail(categories(0), 0, Column(provider.GetOptInEmailByEmailAddress("ben@example.org", 601), "OptInEmailID").Single())
        Dim offers As Guid = Column(provider.GetOptInCategoryEmail("ann@example.org", 601, categories(1)), "OptInEmailCategoryID").Single()
        provider.UpdateOptInCategoryEmail(offers, categories(1), 0, ann)
        Assert.Equal(New Object() {1, 0}, Column(provider.GetOptInCategoriesByOptInID(ann), "OptIn"))
        Assert.Equal(New Object() {1, 0}, Column(provider.GetOptInCategoriesByEmail("ann@example.org", 601), "OptIn"))
        Assert.Equal({0, DBNull.Value}, Column(provider.GetOptInCategoriesByEmail("ben@example.org", 601), "OptIn"))
    End Sub

    <Fact>
    Public Sub FormAndQuestionTextsAreKeptPerLanguage()
        provider.AddFormLocal("fr-FR", "Continuer", "Haut", "Bas", "Merci", "A plus tard", 1, "Envoyer", "", 603)
        provider.AddFormLocal("de-DE", "Weiter", "Kopf", "Fuss", "Danke", "Bis bald", 1, "Senden", "", 603)
        Dim form As Guid = Column(provider.GetFormLocal("fr-FR", 603), "DynamicFormsLocalizationID").Single()
        provider.UpdateFormLocal(form, "fr-FR", "Continuer", "Haut", "Bas", "Merci", "A plus tard", 1, "Soumettre", "", 603)
        Assert.Equal({"Soumettre"}, Column(provider.GetFormLocal("fr-FR", 603), "SubmitText"))

        Dim question As Guid = AddQuestion(provider, 603, "Name", "TextBox", 1)
        provider.AddQuestionLocal(question, "fr-FR", "Nom", "", "", "", "", "", "", "", "", 0)
        provider.AddQuestionLocal(question, "de-DE", "Name", "", "", "", "", "", "", "", "", 0)
        Dim local As Guid = Column(provider.GetQuestionLocal("fr-FR", question), "QuestionLocalID").Single()
        provider.UpdateQuestionLocal(local, question, "fr-FR", "Nom complet", "", "", "", "", "", "", "", "Bas", 0)
        Assert.Equal({"Bas"}, Column(provider.GetQuestionLocal("fr-FR", question), "QuestionFooter"))
    End Sub

    <Fact>
    Public Sub ExtendedSettingsAreAddedOnceAndUpdatedAfter()
        For Each settings In {(604, "Header"), (605, "Other"), (604, "New header")}
            provider.AddUpdateDynamicExtendedSettings(New DynamicExtendedSettingsInfo With {.InitialJavaScript = "init();", .FormHeader = settings.Item2, .FormFooter = "Footer", .FormDisplayAfter = "Thanks", .FormDisplayAfterSaveForLater = "Later", .ModuleID = settings.Item1})
        Next
        Assert.Equal({"New header"}, Column(provider.GetDynamicExtendedSettings(604), "FormHeader"))
        Assert.Equal({"Later"}, Column(provider.GetDynamicExtendedSettings(604), "FormDisplayAfterSaveForLater"))
    End Sub

    <Fact>
    Public Sub PortalUsersAreFoundByNameAndCountedByEmail()
        provider.ExecuteSQL("INSERT INTO dnn_Users (PortalID, Username, Email) VALUES (606, 'ann', 'ann@example.org'), (606, 'ann2', 'ann@example.org'), (607, 'ann', 'ann@example.org')")
        Assert.Equal({CObj(607)}, Column(provider.GetUserByUsername(607, "ann"), "PortalID"))
        Assert.Equal({CObj(2L)}, Column(provider.CheckEmailAddress("ann@example.org", 606)))
    End Sub

End Class
