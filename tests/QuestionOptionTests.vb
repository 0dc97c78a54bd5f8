Public Class QuestionOptionTests

    Private ReadOnly provider As New SqlDataProvider()

    <Fact>
    Public Sub OptionsAreAddedUpdatedAndReadBackBySortOrder()
        Dim question As Guid = AddQuestion(provider, 301, "Colour", "RadioButtonList", 1)
        provider.AddDynamicQuestionOption(question, "Red", "r", 2, 1, 0, "", "")
        provider.AddDynamicQuestionOption(question, "Blue", "b", 1, 0, 0, "", "")
        provider.AddDynamicQuestionOption(question, "Green", "g", 3, 1, 0, "", "")
        Assert.Equal({"Blue", "Red", "Green"}, Column(provider.GetDynamicQuestionOptionsByQuestionID(question), "QuestionOption"))
        Assert.Equal({"Red", "Green"}, Column(provider.GetDynamicQuestionOptionsForGridColumnsByQuestionID(question), "QuestionOption"))

        Dim green As Guid = Column(provider.GetDynamicQuestionOptionsByQuestionID(question), "QuestionOptionID")(2)
        provider.UpdateDynamicQuestionOption(green, question, "Green", "g", 3, 1, 1, 0, "", "colours")
        Assert.Equal({"colours"}, Column(provider.GetDynamicQuestionOption(green), "ListName"))
        Assert.Equal({"Blue", "Red"}, Column(provider.GetDynamicQuestionOptionsByQuestionID(question), "QuestionOption"))
        Assert.Equal({"Red"}, Column(provider.GetDynamicQuestionOptionsForGridColumnsByQuestionID(question), "QuestionOption"))
    End Sub

    <Fact>
    Public Sub HiddenRolesAreReadByQuestionAndByModuleWhileActive()
        Dim first As Guid = AddQuestion(provider, 302, "First", "TextBox", 1)
        Dim second As Guid = AddQuestion(provider, 302, "Second", "TextBox", 2)
        provider.AddDynamicQuestionHiddenRole(first, "Registered Users", 1, 0)
        provider.AddDynamicQuestionHiddenRole(first, "Subscribers", 2, 0)
        provider.AddDynamicQuestionHiddenRole(second, "Guests", 3, 0)
        provider.AddDynamicQuestionHiddenRole(AddQuestion(provider, 303, "Other", "TextBox", 1), "Other module", 4, 0)

        Dim subscribers As Guid = Column(provider.GetDynamicQuestionHiddenRole(first, 2), "DynamicQuestionRoleID").Single()
        provider.UpdateDynamicQuestionHiddenRole(subscribers, first, "Subscribers", 2, 1)
        Assert.Equal({"Registered Users"}, Column(provider.GetDynamicHiddenRolesForQuestion(first), "RoleName"))
        Assert.Equal({"Guests", "Registered Users"}, Column(provider.GetDynamicHiddenRolesForQuestionsByModuleID(302), "RoleName").OrderBy(Function(name) name))
    End Sub

    <Fact>
    Public Sub WizardFieldsAreListedAndReadOneByOne()
        Assert.Equal({"Comments", "E-mail Address", "First Name", "Last Name"}, Column(provider.GetDynamicWizardQuestions(), "Question"))
        Dim last As Guid = Column(provider.GetDynamicWizardQuestions(), "DynamicWizardID")(3)
        Assert.Equal({"Last Name"}, Column(provider.GetDynamicWizardQuestion(last), "Question"))
    End Sub

End Class
