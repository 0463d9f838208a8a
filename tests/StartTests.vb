''' <summary>
''' Signs in from a fresh start and checks that the database file exists with four U_MetaData rows
''' of type CIT. It then opens each main form from home plus an SMS form, checks one control on
''' each, and hides them all.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartCreatesTheDatabaseFromTheSchemaAndEveryFormOpens()
        SignIn()
        Assert.True(File.Exists(Path.Combine(AppDir, "GalnoRo.sdf")))
        Assert.Equal(4, Rows("Select * From U_MetaData Where Type = 'CIT'").Count)
        Click(Run(Function() _fHome.picSettings))
        Click(Run(Function() _fHome.picServices))
        Click(Run(Function() _fHome.picBuddies))
        Click(Run(Function() _fHome.picCalllog))
        Run(Sub() _fSMS = New frmSMS)
        Run(Sub() _fSMS.Show())
        Run(Sub()
                Assert.Equal(10, _fSettings.ListBoxOptions.Items.Count)
                Assert.Equal(2, _fServices.ListBoxServicesOptions.Items.Count)
                Assert.True(_fCallLog.gfbAll.Visible)
                Assert.True(_fSMS.pnlSendText.Visible)
                For Each f As Form In New Form() {_fSettings, _fServices, _fContacts, _fCallLog, _fSMS}
                    f.Hide()
                Next
            End Sub)
    End Sub

End Class
