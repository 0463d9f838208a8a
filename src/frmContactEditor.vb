Imports Microsoft.WindowsMobile.PocketOutlook

''' <summary>
''' Saves a new phone contact for a number: Edit(number), then ShowDialog.
''' </summary>
Public Class frmContactEditor
    Inherits Form

    Private txtName As New TextBox
    Private txtNumber As New TextBox
    Private WithEvents gfbSave As New GradientFilledButton

    Public Sub New()
        Me.Text = BrandName & " Save to phonebook"
        Me.BackColor = Color.FromArgb(33, 33, 36)
        Me.ClientSize = New Size(240, 150)
        Me.MinimizeBox = False
        AddField("Name", txtName, 10)
        AddField("Mobile", txtNumber, 45)
        gfbSave.Text = "Save"
        gfbSave.Font = New Font("Tahoma", 10.0!, FontStyle.Bold)
        gfbSave.ForeColor = Color.White
        gfbSave.Bounds = New Rectangle(73, 85, 94, 30)
        Controls.Add(gfbSave)
    End Sub

    Private Sub AddField(ByVal Caption As String, ByVal Box As TextBox, ByVal Top As Integer)
        Dim label As New Label
        label.Text = Caption
        label.Font = New Font("Tahoma", 12.0!, FontStyle.Bold)
        label.ForeColor = Color.WhiteSmoke
        label.Bounds = New Rectangle(3, Top, 80, 24)
        Box.Font = New Font("Tahoma", 11.0!, FontStyle.Regular)
        Box.Bounds = New Rectangle(90, Top, 145, 24)
        Controls.Add(label)
        Controls.Add(Box)
    End Sub

    Public Sub Edit(ByVal Number As String)
        txtName.Text = ""
        txtNumber.Text = Number
    End Sub

    ''' <summary>The contact is filed under its name, or under the number when no name is given.</summary>
    Private Sub gfbSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles gfbSave.Click
        Dim contact As New Contact
        contact.FileAs = If(Trim(txtName.Text) <> "", Trim(txtName.Text), Trim(txtNumber.Text))
        contact.FirstName = contact.FileAs.Split(" "c)(0)
        contact.LastName = Trim(contact.FileAs.Substring(contact.FirstName.Length))
        contact.MobileTelephoneNumber = Trim(txtNumber.Text)
        Dim session As New OutlookSession
        session.Contacts.Items.Add(contact)
        Me.Close()
    End Sub

End Class
