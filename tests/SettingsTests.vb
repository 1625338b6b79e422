Public Class SettingsTests

    ' Windows appends the settings page's handle as "/c:<handle>"; both take the settings branch.
    <Theory>
    <InlineData("/c")>
    <InlineData("/c:1234")>
    Public Sub SettingsSwitchEndsWithoutAForm(ByVal arg As String)
        ixveren.Module1.Main(New String() {arg})

        Assert.Equal(ixveren.Module1.ActionType.actConfigure, ixveren.Module1.m_Action)
        Assert.Equal(0, Application.OpenForms.Count)
    End Sub

End Class
