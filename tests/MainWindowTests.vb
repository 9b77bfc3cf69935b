''' <summary>The main window's jobs, through its menu and command queue.</summary>
Public Class MainWindowTests

    <Fact>
    Public Sub NewContactIsShownAndBrowsed()
        Dim objApp As clsAppContacts = StartApp()
        Assert.Equal("no data", objApp.txtDisplay.Text)
        EnterContact(objApp, True, "FirstName", "Ann", "LastName", "Smith")
        EnterContact(objApp, True, "FirstName", "Bob", "LastName", "Jones")
        Assert.Equal("Bob Jones", objApp.txtDisplay.Text)
        Click(objApp, objApp.MenuNBFirstRec)
        Assert.Equal("Bob Jones", objApp.txtDisplay.Text)
        Click(objApp, objApp.MenuNBNextRec)
        Assert.Equal("Ann Smith", objApp.txtDisplay.Text)
        Assert.DoesNotContain("NOT FOUND", objApp.Text)
    End Sub

End Class
