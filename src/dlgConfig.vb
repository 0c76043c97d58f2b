' Settings dialog that keeps its options as values under one per-user registry key. Load runs
' before Shown and removes the mail tab from view, but the mail controls still exist, so Shown
' fills them and OK saves them along with the rest. Shown reads every value into its control and
' OK writes every control back, so the value names in both handlers must stay identical.
Option Compare Text

Imports Microsoft.Win32

Public Class dlgConfig

    Private Sub numInterval_ValueChanged(sender As Object, e As EventArgs) Handles numInterval.ValueChanged

    End Sub

    ''' <summary>
    ''' Writes all eleven values on each click, whether or not any changed, so unchanged defaults
    ''' are also persisted.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        Registry.SetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Microsoft Word", cbxWord.Checked)
        Registry.SetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Microsoft Access", cbxAccess.Checked)
        Registry.SetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Microsoft Excel", cbxExcel.Checked)
        Registry.SetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Microsoft PowerPoint", cbxPPT.Checked)
        Registry.SetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Microsoft Visio", cbxVisio.Checked)
        Registry.SetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Microsoft Project", cbxProject.Checked)
        Registry.SetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Custom Files", txtCustomExtensions.Text)
        ' The Decimal from the numeric box is stored as its text, such as "5", which Shown
        ' converts back.
        Registry.SetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Interval", numInterval.Value)

        Registry.SetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Outlook Inbox", cbxInbox.Checked)
        Registry.SetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Outlook Sent Mails", cbxSent.Checked)
        Registry.SetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Outlook days back", numDaysBack.Value)

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

    End Sub

    Private Sub dlgConfig_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        ' Booleans are stored as the text True or False; a missing value defaults to checked. GetValue
        ' gives a default only where the key exists, so the key is made first.
        Registry.CurrentUser.CreateSubKey("Software\PelriNex\PrinoLio").Close()
        ' The stored object is converted late-bound, so "True" or "False" text becomes a Boolean
        ' and other text fails to convert.
        cbxWord.Checked = Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Microsoft Word", CStr(True))
        cbxAccess.Checked = Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Microsoft Access", CStr(True))
        cbxExcel.Checked = Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Microsoft Excel", CStr(True))
        cbxPPT.Checked = Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Microsoft PowerPoint", CStr(True))
        cbxVisio.Checked = Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Microsoft Visio", CStr(True))
        cbxProject.Checked = Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Microsoft Project", CStr(True))
        ' With no stored value, the box keeps whatever text it already holds.
        txtCustomExtensions.Text = Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Custom Files", txtCustomExtensions.Text)
        ' The text becomes a Decimal, and a value outside the control's Minimum to Maximum range
        ' makes the assignment throw.
        numInterval.Value = Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Interval", "5")

        cbxInbox.Checked = Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Outlook Inbox", CStr(True))
        cbxSent.Checked = Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Outlook Sent Mails", CStr(True))
        numDaysBack.Value = Registry.GetValue("HKEY_CURRENT_USER\Software\PelriNex\PrinoLio", "Outlook days back", "14")

    End Sub

    Private Sub txtCustomExtensions_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCustomExtensions.KeyPress
        ' The allowed set is space, comma, digits, and upper- and lower-case letters, so a list
        ' such as "txt, log" can be typed but a dot cannot.
        Dim strKeyChar As String = " ,0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ" & "ABCDEFGHIJKLMNOPQRSTUVWXYZ".ToLower
        ' Backspace is let through so typed text can still be deleted.
        If e.KeyChar <> vbBack Then
            If InStr(strKeyChar, e.KeyChar.ToString, CompareMethod.Text) = 0 Then
                ' Replacing the key with a null character suppresses it, so the box never receives
                ' the rejected character.
                e.KeyChar = vbNullChar
            End If
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the address with the system's default handler for web links.
        System.Diagnostics.Process.Start("http://www.vendor.example/software/journal/")
    End Sub

    Private Sub Label6_Click(sender As Object, e As EventArgs) Handles Label6.Click

    End Sub

    Private Sub dlgConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' This runs before Shown, so the mail tab is hidden before the dialog first appears.
        TabControl1.TabPages.Remove(tabMails)
    End Sub
End Class
