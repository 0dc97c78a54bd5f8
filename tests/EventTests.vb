Public Class EventTests

    Private ReadOnly provider As New SqlDataProvider()

    ''' <summary>Adds (or with method "UpdateDynamicEvent" updates) an e-mail event.</summary>
    Private Function SaveEvent(ByVal id As Guid, ByVal moduleID As Integer, ByVal name As String, ByVal sortOrder As Integer, ByVal inActive As Integer, Optional ByVal method As String = "AddDynamicEvent", Optional ByVal config4 As String = "") As Guid
        CallByName(provider, method, CallType.Method, id, name, "Email", Guid.Empty, "", 0, "", "", "Hello", "a@b.c", "d@e.f", "Hi", moduleID, 0, inActive, 0, "", "", "Normal", "", sortOrder, "", "", "", 0, "", "", "", "", "", True, 0, 0, "", "", "", config4)
        Return id
    End Function

    <Fact>
    Public Sub EventsAndTheirPaymentStatusesAreAddedUpdatedAndReadBack()
        Dim mail As Guid = SaveEvent(Guid.NewGuid(), 501, "Mail", 2, 0)
        Dim redirect As Guid = SaveEvent(Guid.NewGuid(), 501, "Redirect", 1, 0)
        SaveEvent(Guid.NewGuid(), 502, "Other", 1, 0)
        Assert.Equal({"Redirect", "Mail"}, Column(provider.GetDynamicEventByModule(501), "EventName"))
        SaveEvent(mail, 501, "Mail", 2, 1, "UpdateDynamicEvent", "last")
        Assert.Equal({"last"}, Column(provider.GetDynamicEvent(mail), "OptionalConfig4"))
        Assert.Equal({"Redirect"}, Column(provider.GetDynamicEventByModule(501), "EventName"))

        Dim pending As Guid = Guid.NewGuid()
        provider.AddDynamicEventPaymentStatus(Guid.NewGuid(), redirect, "Completed", 1, 501)
        provider.AddDynamicEventPaymentStatus(pending, redirect, "Pending", 0, 501)
        provider.UpdateDynamicEventPaymentStatus(pending, redirect, "Pending", 1, 501)
        Assert.Equal({CObj(1)}, Column(provider.GetDynamicEventPaymentStatus(redirect, "Pending"), "ExecuteEvent"))
        Assert.Equal({"Completed", "Pending"}, Column(provider.GetAllDynamicEventPaymentStatusByEventID(redirect), "PaymentStatus").OrderBy(Function(s) s))
    End Sub

    <Fact>
    Public Sub QuestionEventsAndTheFieldsTheyHideAreReadByQuestionModuleAndType()
        Dim postback As Guid = AddQuestion(provider, 503, "Postback", "DropDownList", 1)
        Dim shown As Guid = AddQuestion(provider, 503, "Shown", "TextBox", 2)
        Dim preset As Guid = AddQuestion(provider, 503, "Preset", "TextBox", 3)
        Dim other As Guid = AddQuestion(provider, 504, "Other", "TextBox", 1)
        Dim show As Guid = Guid.NewGuid()
        Dim defaults As Guid = Guid.NewGuid()
        provider.AddDynamicQuestionEvent(show, "Show", postback, shown, "Yes", "", 1, 0, 0, 0)
        provider.AddDynamicQuestionEvent(defaults, "Default", postback, preset, "No", "preset", 2, 0, 0, 0)
        provider.AddDynamicQuestionEvent(Guid.NewGuid(), "Other", other, other, "x", "", 2, 0, 0, 0)
        provider.UpdateDynamicQuestionEvent(show, "Show", postback, shown, "Y", "", 3, 0, 0, 0)
        For Each questionEvent In {({"No", "preset", 2}, defaults), ({"Y", "", 3}, show)}
            Using reader As IDataReader = provider.GetDynamicQuestionEventByID(questionEvent.Item2)
                reader.Read()
                Assert.Equal(questionEvent.Item1, {reader("PostBackValue"), reader("AffectedDefaultValue"), reader("QuestionEventType")})
            End Using
        Next

        Assert.Equal({"Default", "Show"}, Column(provider.GetDynamicQuestionEventByPostbackQuestion(postback), "EventName").OrderBy(Function(n) n))
        Assert.Equal({"Default"}, Column(provider.GetDynamicQuestionEventByAffectedQuestion(preset), "EventName"))
        Assert.Equal({"Default", "Show"}, Column(provider.GetDynamicQuestionEventsByModule(503), "EventName").OrderBy(Function(n) n))
        Assert.Equal({"Other"}, Column(provider.GetDynamicQuestionEventsAffectedByModule(504), "EventName"))
        Assert.Equal({"Default"}, Column(provider.GetDynamicQuestionEventsByModuleAndType(503, 2), "EventName"))
        Assert.Equal({"Preset"}, Column(provider.GetDynamicQuestionsAffectedByDefaultValueEvents(503), "Question"))

        For Each hidden As Guid In {shown, preset}
            provider.AddDynamicQuestionEventHiddenField(New DynamicQuestionEventHiddenFieldInfo With {.DynamicQuestionEventID = show, .DynamicQuestionID = hidden})
        Next
        Assert.Equal(2, Column(provider.GetDynamicQuestionHiddenFieldsByEventID(show)).Count)
        provider.DeleteDynamicQuestionHiddenFieldsByEventID(show)
        Assert.Empty(Column(provider.GetDynamicQuestionHiddenFieldsByEventID(show)))
    End Sub

    ''' <summary>An active and a binned question, question event and event in the module; returns the binned ones.</summary>
    Private Function FillRecycleBin(ByVal moduleID As Integer) As Guid()
        Dim kept As Guid = AddQuestion(provider, moduleID, "Kept", "TextBox", 1)
        Dim binned As Guid = AddQuestion(provider, moduleID, "Binned", "TextBox", 2)
        provider.ExecuteSQL("UPDATE dnn_DynamicForms_Question SET Inactive = 1 WHERE Question = 'Binned'")
        Dim binnedEvent As Guid = Guid.NewGuid()
        provider.AddDynamicQuestionEvent(Guid.NewGuid(), "Kept", kept, kept, "", "", 1, 0, 0, 0)
        provider.AddDynamicQuestionEvent(binnedEvent, "Binned", kept, kept, "", "", 1, 1, 0, 0)
        SaveEvent(Guid.NewGuid(), moduleID, "Kept", 1, 0)
        Return {binned, binnedEvent, SaveEvent(Guid.NewGuid(), moduleID, "Binned", 2, 1)}
    End Function

    <Fact>
    Public Sub EmptyingARecycleBinDeletesOnlyThatModulesInactiveRows()
        Dim binned As Guid() = FillRecycleBin(505)
        FillRecycleBin(506)
        Assert.Equal({"Binned"}, Column(provider.GetReycleBinDynamicQuestion(binned(0)), "Question"))
        Assert.Equal({"Binned"}, Column(provider.GetRecycleBinDynamicQuestionEvent(binned(1)), "EventName"))
        Assert.Equal({"Binned"}, Column(provider.GetRecycleBinDynamicEvent(binned(2)), "EventName"))

        provider.EmptyRecycleBin(505)
        For Each moduleID As Integer In {505, 506}
            Dim bin As String() = If(moduleID = 505, {}, {"Binned"})
            Assert.Equal(bin, Column(provider.GetDynamicQuestionsByModuleIDInRecycleBin(moduleID), "Question"))
            Assert.Equal(bin, Column(provider.GetDynamicQuestionEventsByModuleIDInRecycleBin(moduleID), "EventName"))
            Assert.Equal(bin, Column(provider.GetDynamicEventsByModuleIDInRecycleBin(moduleID), "EventName"))
            Assert.Equal({"Kept"}, Column(provider.GetDynamicQuestionsByModuleID(moduleID), "Question"))
            Assert.Equal({"Kept"}, Column(provider.GetDynamicQuestionEventsByModule(moduleID), "EventName"))
            Assert.Equal({"Kept"}, Column(provider.GetDynamicEventByModule(moduleID), "EventName"))
        Next
    End Sub

End Class
