''' <summary>
''' Settings pages reached from frmMainForm's tree that write the databases: the phone book
''' (PhoneBook.pck and its XML files) and the admin users read back by the Telnet login.
''' </summary>
Public Class SettingsDataTests
    Inherits SettingsHub

    ''' <summary>
    ''' Runs the phone book page through a full add, edit and delete cycle, and checks the grid's
    ''' row count and the written XML after each save.
    ''' </summary>
    <Fact>
    Public Sub PhoneBookAddsEditsDeletesContactsAndWritesBothXmlFiles()
        UI.StartProgram()
        UI.Run(Sub()
            Dim main = Open("PhoneBook")
            Try
                Dim p = UI.Forms.frmPhoneBook
                Dim grid = p.dg_PhoneBook
                Dim before = grid.Rows.Count
                ' Drains earlier messages so that only the delete's confirmation is left when the
                ' messages are read at the end.
                UI.TakeMessages()
                Dim xmlFile = Path.Combine(UI.Home, "Provisioning", "PhoneBook", "phonebook.xml")
                p.cmdNew.PerformClick()
                p.txtName.Text = "Zeta Test" : p.txtContact.Text = "Zoe" : p.txtPhoneNb.Text = "0049301234"
                p.cmdSave.PerformClick()
                Assert.Equal(before + 1, grid.Rows.Count)
                ' Whitespace between tags is collapsed, so the assertion does not depend on how
                ' the file is indented.
                Dim xml = Text.RegularExpressions.Regex.Replace(File.ReadAllText(xmlFile), ">\s+<", "><")
                Assert.Contains("<LastName>Zeta Test</LastName><FirstName>Zoe</FirstName><Phone><phonenumber>0049301234</phonenumber>", xml)
                ' After a save, both XML files must have identical text.
                Assert.Equal(File.ReadAllText(xmlFile), File.ReadAllText(Path.Combine(UI.Home, "Provisioning", "PhoneBook", "gs_phonebook.xml")))

                ' Column 1 of the grid holds the contact name. Clicking the row loads that contact
                ' back into the text boxes, and the next save edits it instead of adding a new
                ' one.
                ClickRow(grid, 1, "Zeta Test")
                Assert.Equal("0049301234", p.txtPhoneNb.Text)
                p.txtPhoneNb.Text = "0049309999"
                p.cmdSave.PerformClick()
                Assert.Equal(before + 1, grid.Rows.Count)
                xml = Text.RegularExpressions.Regex.Replace(File.ReadAllText(xmlFile), ">\s+<", "><")
                Assert.Contains("<phonenumber>0049309999</phonenumber>", xml)
                Assert.DoesNotContain("0049301234", xml)

                ClickRow(grid, 1, "Zeta Test")
                ' Yes answers the delete confirmation. Answer goes back to OK right after, so
                ' later message boxes get the default answer.
                UI.Answer = DialogResult.Yes
                p.cmdDelete.PerformClick()
                UI.Answer = DialogResult.OK
                Assert.Equal(before, grid.Rows.Count)
                Assert.Equal({strCaptionTexts(483) & " Zeta Test - 0049309999 ?"}, UI.TakeMessages())
                Assert.DoesNotContain("Zeta Test", File.ReadAllText(xmlFile))
            Finally
                ' Reset here as well, in case an assertion failed while Yes was still set.
                UI.Answer = DialogResult.OK
                main.btnExit.PerformClick()
            End Try
        End Sub)
    End Sub

    ''' <summary>
    ''' Adds, edits and deletes an admin, and checks each step against IsAuth on the running Telnet
    ''' server object, so the page and the login must read the same store.
    ''' </summary>
    <Fact>
    Public Sub AdminAddedAndEditedOnAdminPageIsWhatTelnetLoginAccepts()
        UI.StartProgram()
        UI.Run(Sub()
            Dim main = Open("Admin")
            Dim login = cTelnetServer.m_objTelnetServer
            Try
                Dim a = UI.Forms.frmAdmin
                UI.TakeMessages()
                ' Yes stays set for the whole test, so every confirmation shown by this page is
                ' accepted.
                UI.Answer = DialogResult.Yes
                a.cmdNew.PerformClick()
                a.txtAdminName.Text = "alice" : a.txtPassword.Text = "Secret9"
                a.cmdSave.PerformClick()
                Assert.True(login.IsAuth("alice", "Secret9"))
                ' Password comparison is case sensitive, and an unknown name fails even with a
                ' valid password.
                Assert.False(login.IsAuth("alice", "secret9"))
                Assert.False(login.IsAuth("bob", "Secret9"))
                ' Names compare without case, as in Jet: a second "ALICE" is refused.
                a.cmdNew.PerformClick()
                a.txtAdminName.Text = "ALICE" : a.txtPassword.Text = "x"
                a.cmdSave.PerformClick()
                ' The refused duplicate shows three message boxes: the first text twice, then the
                ' name followed by the second text.
                Assert.Equal({strCaptionTexts(125), strCaptionTexts(125), "ALICE " & strCaptionTexts(126)}, UI.TakeMessages())

                ClickRow(a.grdAdmin, 1, "alice")
                Assert.Equal("Secret9", a.txtPassword.Text)
                a.txtPassword.Text = "Other7"
                a.cmdSave.PerformClick()
                Assert.True(login.IsAuth("alice", "Other7"))
                Assert.False(login.IsAuth("alice", "Secret9"))

                ClickRow(a.grdAdmin, 1, "alice")
                a.cmdDelete.PerformClick()
                Assert.False(login.IsAuth("alice", "Other7"))
                ' Deleting alice leaves the admin account in place, and it still accepts 1234.
                Assert.True(login.IsAuth("admin", "1234"))
                Assert.Equal({strCaptionTexts(508), strCaptionTexts(59) & " alice"}, UI.TakeMessages())
            Finally
                UI.Answer = DialogResult.OK
                main.btnExit.PerformClick()
            End Try
        End Sub)
    End Sub
End Class
