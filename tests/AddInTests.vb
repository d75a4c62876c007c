Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' The start: the add-in's bar on a compose window, and the forms of its Datenbank, Info and
''' Systeminfo commands.
''' </summary>
Public Class AddInTests

    ''' <summary>
    ''' A new bar is built on each call, so tests that click more than one command keep one bar in a
    ''' variable.
    ''' </summary>
    Private Shared Function Bar() As Microsoft.Office.Core.CommandBar
        Dim mail As Outlook.MailItem = Nothing
        Return Compose("", "", "", mail)
    End Function

    <Fact>
    Public Sub ComposeWindowGetsTheAddressKitCommands()
        ' Assert.Equal compares element by element in order, so the bar must hold exactly these
        ' captions in exactly this order.
        Assert.Equal({"Serien-E-Mail", "Empfänger suchen", "Datenbank", "Info", "Systeminfo"},
                     Bar().Controls.Select(Function(c) c.Caption).ToArray())
    End Sub

    <Fact>
    Public Sub DatenbankSavesTheChosenDatabaseForTheSearch()
        Dim db As String = NewDatabase()
        Dim commands = Bar()
        Drive(Sub() Click(commands, "Datenbank"),
              Sub(w)
                  Dim form = CType(w, frmDatenbank)
                  Assert.NotNull(form.btnDatabaseAccess.Image)
                  ' This file is not expected to exist in Folder, so OK has to raise the message
                  ' checked in the next step instead of saving.
                  form.tboAccessDatabase.Text = Path.Combine(Folder, "fehlt_db.accdb")
                  form.btnOK.PerformClick()
              End Sub,
              Sub(w)
                  Assert.Contains("- die AddressKit-Datenbank nicht existiert", MessageText(w))
                  w.DialogResult = DialogResult.OK
                  ' Single also checks that exactly one frmDatenbank is still open behind the
                  ' message; the existing database is then entered on that same form.
                  After(w, CType(Application.OpenForms.Cast(Of Form).OfType(Of frmDatenbank).Single(), frmDatenbank),
                        Sub(form)
                            form.tboAccessDatabase.Text = db
                            form.btnOK.PerformClick()
                        End Sub)
              End Sub)
        Assert.Equal(db, GetRegistryValue("Datenbank1"))
    End Sub

    <Fact>
    Public Sub InfoAndSysteminfoShowProductAndThisMachine()
        NewDatabase()
        Dim commands = Bar()
        Dim values As String() = Nothing
        Drive(Sub() Click(commands, "Info"),
              Sub(w)
                  Dim form = CType(w, frmInfo)
                  Assert.NotNull(form.pboLogo.Image)
                  Assert.Equal("AddressKit Vers. 3.63", form.lblVersion.Text)
                  form.btnOK.PerformClick()
              End Sub)
        Drive(Sub() Click(commands, "Systeminfo"),
              Sub(w)
                  Dim form = CType(w, frmSysteminfo)
                  values = {form.tboBetriebssystem.Text, form.tboVersion.Text, form.tboMacAddress.Text, form.tboOutlookStatus.Text, form.tboDefaultStore.Text}
                  form.btnOK.PerformClick()
              End Sub)

        ' Substring(12) drops the twelve characters of PRETTY_NAME= and Trim removes the quotes,
        ' so PRETTY_NAME="Some OS 1" gives Some OS 1.
        Dim release = File.ReadAllLines("/etc/os-release").Single(Function(l) l.StartsWith("PRETTY_NAME=")).Substring(12).Trim(""""c)
        Dim physical = Directory.GetDirectories("/sys/class/net").Where(Function(d) Directory.Exists(Path.Combine(d, "device"))).OrderBy(Function(d) d)
        ' The expected address is that of the last interface by name that has a device folder,
        ' uppercased with dashes, so aa:bb:cc:00:11:22 becomes AA-BB-CC-00-11-22; with no such
        ' interface it is empty.
        Dim mac = If(physical.Any(), File.ReadAllText(Path.Combine(physical.Last(), "address")).Trim().ToUpper().Replace(":", "-"), "")
        ' The order must match the five text boxes read in the Systeminfo step.
        Assert.Equal({release, File.ReadAllText("/proc/sys/kernel/osrelease").Trim(), mac, "kein Exchange Server", "ich@test.example"}, values)
    End Sub

End Class
