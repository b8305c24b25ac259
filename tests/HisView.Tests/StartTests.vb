<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens a fresh main window and checks its English menus and captions, and that the error log
''' gained nothing.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainWindow_ComesUpWithItsMenusInEnglish_NothingLogged()
        TestEnv.Prepare()
        Dim logBefore As String = TestEnv.ErrorLogText()

        Dim menus As String() = Run(Function()
                                        ' Setting the default form instance to Nothing makes the
                                        ' next access build a new frmMain, so its captions come
                                        ' from a fresh start.
                                        HisView.My.MyProject.Forms.frmMain = Nothing
                                        Dim f As frmMain = HisView.My.MyProject.Forms.frmMain
                                        f.Show()
                                        Application.DoEvents()
                                        Return f.MenuStrip1.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToArray()
                                    End Function)

        Assert.Equal({"&File", "&Communication", "&Board Memory", "&Archives", "?"}, menus)
        Assert.Equal("Download Data", Run(Function() Main.btDownload.Text))
        Assert.Equal("English", Run(Function() Main.StripLang.Text))
        Assert.Equal(logBefore, TestEnv.ErrorLogText())
    End Sub

End Class
