''' <summary>
''' A module's extended settings: its initial script, header, footer and the messages shown
''' after a submit and after a save for later.
''' </summary>
Public Class DynamicExtendedSettingsInfo

    Public Property InitialJavaScript As String
    Public Property FormHeader As String
    Public Property FormFooter As String
    Public Property FormDisplayAfter As String
    Public Property FormDisplayAfterSaveForLater As String
    Public Property ModuleID As Integer

End Class
