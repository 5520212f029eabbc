Imports System.IO

''' <summary>
''' Starting the program, its Details, Company Information and History tabs, and its menus.
''' </summary>
Public Class BrowseTests
    Inherits ProgramTest

    Public Sub New(ByVal oProgram As Program)
        MyBase.New(oProgram)
    End Sub

    <Fact>
    Public Sub NewDataFolderGetsTheDatabaseFromOrgfilesAndAgreeingHidesTheTermsForGood()
        SaveSetting("CM+", "Controls", "Disclaim", 0)
        Dim oForm As FrmBrowse = OpenBrowse()
        Assert.True(File.Exists(Path.Combine(Program.Folder, "LANVIRIA DATA", "CHFiler", "CHHistory.mdb")))
        Assert.True(oForm.PanelDisclaim.Visible)
        Raise(oForm.BtnDisclaim, "Click")
        Assert.False(oForm.PanelDisclaim.Visible)
        CloseBrowse()
        Assert.False(OpenBrowse().PanelDisclaim.Visible)
    End Sub

    <Fact>
    Public Sub PreviewOfAMissingFileSaysThePathIsInvalid()
        Dim oForm As FrmBrowse = OpenBrowse()
        oForm.TxtHtmlPath.Text = "missing.html"
        Using oDialogs As New Dialogs
            Raise(oForm.Button1, "Click")
            Assert.Contains("Invalid file", oDialogs.Titles)
        End Using
    End Sub
End Class
