''' <summary>
''' A question that a question event hides: the event and the hidden question.
''' </summary>
Public Class DynamicQuestionEventHiddenFieldInfo

    Public Property DynamicQuestionEventID As System.Guid
    Public Property DynamicQuestionID As System.Guid

End Class
