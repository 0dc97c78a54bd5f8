Public Class ResponseTests

    Private ReadOnly provider As New SqlDataProvider()

    ''' <summary>Submission n to module moduleID: the first sorts before the second.</summary>
    Private Shared Function Submission(ByVal moduleID As Integer, ByVal n As Short) As Guid
        Return New Guid(moduleID, n, 0, New Byte(7) {})
    End Function

    ''' <summary>Two submissions to module moduleID and one saved for later; returns the two questions.</summary>
    Private Function AddSubmissions(ByVal moduleID As Integer) As Guid()
        Dim name As Guid = AddQuestion(provider, moduleID, "Name", "TextBox", 1)
        Dim extras As Guid = AddQuestion(provider, moduleID, "Extras", "CheckBox", 2)
        provider.AddDynamicResponse(name, "Alice", "", 7, Submission(moduleID, 1), 0)
        provider.AddDynamicResponse(extras, "Cheese", "", 7, Submission(moduleID, 1), 0)
        provider.AddDynamicResponse(name, "Bob", "", 8, Submission(moduleID, 2), 0)
        provider.AddDynamicResponse(extras, "Ham", "", 8, Submission(moduleID, 2), 0)
        provider.AddDynamicResponse(name, "Carol", "", 9, Guid.NewGuid(), 1)
        Return {name, extras}
    End Function

    <Fact>
    Public Sub SubmissionsAreAddedUpdatedSearchedAndReadBack()
        Dim questions As Guid() = AddSubmissions(401)
        Assert.Equal({"Alice", "Cheese", "Bob", "Ham"}, Column(provider.GetDynamicResponseByModule(401, 0), "Response"))
        Assert.Equal({"Carol"}, Column(provider.GetDynamicResponseByModule(401, 1), "Response"))
        Assert.Equal({"Bob", "Ham"}, Column(provider.GetDynamicResponseByModuleWSearch(401, "ob", questions(0), 0), "Response"))
        Assert.Equal({"Name", "Extras"}, Column(provider.GetDynamicQuestionResponsesByUniqueResponseID(Submission(401, 1)), "Question"))
        Assert.Equal({"Bob"}, Column(provider.GetDynamicQuestionResponsesByUniqueResponseIDAndSummaryField(Submission(401, 2), questions(0)), "Response"))

        Dim cheese As Guid = Column(provider.GetDynamicResponseByUserID(questions(1), 7), "DynamicResponseID").Single()
        provider.UpdateDynamicResponse(cheese, questions(1), "Eggs", "", 7, Submission(401, 1), 0)
        Assert.Equal({"Eggs"}, Column(provider.GetDynamicResponseByResponseID(cheese), "Response"))

        Dim param As Guid = Guid.NewGuid()
        provider.AddDynamicResponse(questions(0), param.ToString(), "", 10, Guid.NewGuid(), 0)
        provider.AddDynamicResponse(questions(0), param.ToString(), "", 11, Guid.NewGuid(), 0)
        Assert.Equal(2, provider.LimitQuestionByParamID(questions(0), param))
    End Sub

    <Fact>
    Public Sub DeletesAndPurgesReachOnlyTheirOwnAnswers()
        AddSubmissions(402)
        AddSubmissions(403)
        provider.DeleteCheckBoxResponseByUserID(8)
        Assert.Equal({"Alice", "Cheese", "Bob"}, Column(provider.GetDynamicResponseByModule(402, 0), "Response"))
        provider.DeleteDynamicQuestionResponsesByUniqueResponseID(Submission(402, 1))
        Assert.Equal({"Bob"}, Column(provider.GetDynamicResponseByModule(402, 0), "Response"))
        provider.PurgeFormResponses(402)
        Assert.Empty(Column(provider.GetDynamicResponseByModule(402, 1)))
        Assert.Equal({"Carol"}, Column(provider.GetDynamicResponseByModule(403, 1), "Response"))
    End Sub

    <Fact>
    Public Sub BlacklistedResponsesAreReadWhileActive()
        provider.AddBlackListResponse("spam", 404)
        provider.AddBlackListResponse("junk", 404)
        provider.AddBlackListResponse("spam", 405)
        Assert.Equal({"junk", "spam"}, Column(provider.GetBlackListedResponsesByModule(404), "BlackListResponse").OrderBy(Function(r) r))
        Dim spam As Guid = Column(provider.GetBlackListedResponse(404, "spam"), "DynamicBlackListID").Single()
        Assert.Equal({"spam"}, Column(provider.GetBlackListedResponseByID(spam), "BlackListResponse"))
        provider.UpdateBlackListResponse(spam, "spam", 404, 1)
        Assert.Empty(Column(provider.GetBlackListedResponse(404, "spam")))
    End Sub

    <Fact>
    Public Sub ResultsTemplateIsAddedAndUpdatedPerModule()
        provider.AddDynamicResultsTemplateInfo("<b>[Name]</b>", 406, 0)
        provider.AddDynamicResultsTemplateInfo("other", 407, 0)
        provider.UpdateDynamicResultsTemplateInfo("<i>[Name]</i>", 406, 0)
        Assert.Equal({"<i>[Name]</i>"}, Column(provider.GetDynamicResultsTemplateInfo(406), "Template"))
    End Sub

End Class
