''' <summary>
''' Drives the program's Form1 as a user would, against the SQL Server stand-in that test.sh starts
''' on empty databases made from db/*.sql. Each test lays out its own rows first.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own form and its own
    ''' cleared databases.
    ''' </summary>
    Private ReadOnly Form As Form1
    ' The captions of the message boxes that were answered, in order.
    Private ReadOnly Answered As New List(Of String)

    Public Sub New()
        Sql("EACS_73", "DELETE FROM Personnels; DELETE FROM Departments")
        Sql("EACS_74", "DELETE FROM Personnels; DELETE FROM Departments")
        Sql("EACS_74", "INSERT INTO Departments (department, password) VALUES ('MUHASEBE', '1111')")
        Sql("EACS_73", "INSERT INTO Departments (department, password) VALUES ('MUHASEBE', '1111'), ('ÜRETİM', '2222')")
        Person("EACS_74", "1003", "Mehmet")
        ' The form is created before a test adds its EACS_73 rows, but its Load only runs when
        ' Open shows it, so it sees those rows.
        Form = New Form1
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
    End Sub

    Private Shared Sub Sql(database As String, text As String, ParamArray values As Object())
        Using connection As New SqlConnection("Server=.;Database=" & database & ";Integrated Security=SSPI")
            Dim command As New SqlCommand(text, connection)
            For i = 0 To values.Length - 1
                ' The values are bound as @p0, @p1 and so on, in the order they are passed, so the
                ' text must use those names.
                command.Parameters.AddWithValue("@p" & i, values(i))
            Next
            connection.Open()
            command.ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Function Scalar(database As String, text As String) As String
        Using connection As New SqlConnection("Server=.;Database=" & database & ";Integrated Security=SSPI")
            connection.Open()
            ' A NULL or missing result comes back as an empty string.
            Return Convert.ToString(New SqlCommand(text, connection).ExecuteScalar())
        End Using
    End Function

    Private Shared Sub Person(database As String, card As String, name As String)
        ' EACS_73 rows get the surname name & "oğlu", the department ÜRETİM, the passwords "12"
        ' and "34", apb true only for card 1001, and IdentityNo "1000000" & card. For example,
        ' card 1002 gives 10000001002.
        If database = "EACS_74" Then
            Sql(database, "INSERT INTO Personnels (persid, name) VALUES (@p0, @p1)", card, name)
        Else
            Sql(database, "INSERT INTO Personnels (persid, name, surname, department, sifre1, sifre2, apb, IdentityNo) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)",
                card, name, name & "oğlu", "ÜRETİM", "12", "34", card = "1001", "1000000" & card)
        End If
    End Sub

    ' Shows the form, which runs its Load, and from then on presses Yes or OK on each message box
    ' that comes up while messages are pumped.
    Private Sub Open()
        ' This is a WinForms timer, so it ticks only while messages are pumped, whether by Pump,
        ' by DoEvents or by a message box's own modal loop. A box with no Yes or OK button makes
        ' First throw inside the tick.
        Dim answering As New Timer With {.Interval = 20, .Enabled = True}
        AddHandler answering.Tick, Sub()
                                       ' The list is copied before clicking, because closing a box
                                       ' changes OpenForms.
                                       For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible).ToList()
                                           Answered.Add(box.Text)
                                           box.Controls.OfType(Of Button)().First(Function(b) b.Text = "Yes" OrElse b.Text = "OK").PerformClick()
                                       Next
                                   End Sub
        ' The timer is disposed with the form, so it stops answering boxes once the test ends.
        AddHandler Form.Disposed, Sub() answering.Dispose()
        Form.Show()
        Application.DoEvents()
    End Sub

    ' Pumps messages until done holds or the time is up.
    Private Sub Pump(done As Func(Of Boolean), Optional seconds As Integer = 30)
        Dim deadline = Now.AddSeconds(seconds)
        While Not done() AndAlso Now < deadline
            Application.DoEvents()
        End While
    End Sub

    ' Opens the form, selects every row, starts the transfer and waits until it has ended.
    Private Sub TransferAll()
        Open()
        Form.Button3.PerformClick()
        Form.Button1.PerformClick()
        ' The end of the transfer is taken to be the moment Timer1 is turned off. After 30 seconds
        ' Pump gives up without failing, and the asserts that follow report the result.
        Pump(Function() Not Form.Timer1.Enabled)
    End Sub

    Private Shared Function Shown(grid As DataGridView) As String
        ' Each visible column gives "index=header", in column order, joined by commas.
        Return String.Join(",", From c In grid.Columns.Cast(Of DataGridViewColumn)() Where c.Visible Select c.Index & "=" & c.HeaderText)
    End Function

    <Fact>
    Public Sub LoadFillsBothGridsAndCounts()
        Person("EACS_73", "1001", "Ahmet")
        Person("EACS_73", "1002", "Ayşe")
        Open()
        Assert.Equal("1=Kart No,8=Adı,9=Soyadı,10=Departmanı,232=TC", Shown(Form.dgAction))
        Assert.Equal("1=Kart No,2=Adı,3=Soyadı,4=Departmanı,90=TC", Shown(Form.DataGridView1))
        Assert.Equal("Ahmet", Form.dgAction.Rows(0).Cells(8).Value)
        Assert.Equal("10000001002", Form.dgAction.Rows(1).Cells(232).Value)
        Assert.Equal("AC-073 PERSONEL KAYITLARI TOPLAM KAYIT : 2", Form.Label1.Text)
        Assert.Equal("AC-074 PERSONEL KAYITLARI TOPLAM KAYIT : 1", Form.Label3.Text)
        Assert.Equal(2, Form.DataGridView2.Rows.Count)
    End Sub

    <Fact>
    Public Sub SelectionIsCountedAndSelectAllTakesEveryRow()
        Person("EACS_73", "1001", "Ahmet")
        Person("EACS_73", "1002", "Ayşe")
        Person("EACS_73", "1004", "Zeynep")
        Open()
        Form.dgAction.ClearSelection()
        Form.dgAction.Rows(1).Selected = True
        Assert.Equal("SEÇİLEN : 1", Form.Label5.Text)
        Form.Button3.PerformClick()
        Assert.Equal("SEÇİLEN : 3", Form.Label5.Text)
    End Sub

    <Fact>
    Public Sub TransferInsertsNewPeopleSkipsKnownCardsAndCopiesMissingDepartments()
        Person("EACS_73", "1001", "Ahmet")
        Person("EACS_73", "1002", "Ayşe")
        Person("EACS_73", "1003", "Mehmet")
        TransferAll()
        ' Sifre1 is expected to be "1234", the source's "12" and "34" joined. Apb is True because
        ' only card 1001 has it set.
        Assert.Equal("1001|Ahmet|Ahmetoğlu|ÜRETİM|1234|10000001001|True", Scalar("EACS_74", "SELECT persid || '|' || name || '|' || surname || '|' || department || '|' || sifre1 || '|' || IdentityNo || '|' || apb FROM Personnels WHERE persid = '1001'"))
        Assert.Equal("1002|False", Scalar("EACS_74", "SELECT persid || '|' || apb FROM Personnels WHERE persid = '1002'"))
        ' Card 1003 was already in EACS_74, so a count of 1 means it was skipped and not inserted
        ' a second time.
        Assert.Equal("1", Scalar("EACS_74", "SELECT count(*) FROM Personnels WHERE persid = '1003'"))
        Assert.Equal("MUHASEBE,ÜRETİM", Scalar("EACS_74", "SELECT group_concat(department) FROM (SELECT department FROM Departments ORDER BY department)"))
        Assert.Equal("AKTARILAN : 2", Form.Label2.Text)
        Assert.Equal("KAYIT EDİLEN 2", Form.Label4.Text)
        Assert.Equal(3, Form.DataGridView1.Rows.Count)
        Assert.Equal({"SORU", "BİLGİ"}, Answered)
        Assert.True(Form.dgAction.Enabled AndAlso Form.Button3.Enabled)
    End Sub

    <Fact>
    Public Sub TransferShowsARowThatCannotBeSavedAndDoesNotCountIt()
        ' The unique index makes the insert of card 1002 fail, because the row added next already
        ' holds its IdentityNo 10000001002.
        Sql("EACS_74", "CREATE UNIQUE INDEX IF NOT EXISTS UniqueIdentityNo ON Personnels (IdentityNo)")
        Sql("EACS_74", "INSERT INTO Personnels (persid, name, IdentityNo) VALUES ('2002', 'Ayşe', '10000001002')")
        Person("EACS_73", "1001", "Ahmet")
        Person("EACS_73", "1002", "Ayşe")
        TransferAll()
        ' The index is dropped straight away, since other tests share the same databases.
        Sql("EACS_74", "DROP INDEX UniqueIdentityNo")
        Assert.Equal("1001", Scalar("EACS_74", "SELECT group_concat(persid) FROM Personnels WHERE persid IN ('1001', '1002')"))
        Assert.Equal("AKTARILAN : 1", Form.Label2.Text)
        Assert.Equal("KAYIT EDİLEN 1", Form.Label4.Text)
        Assert.Equal({"SORU", "HATA", "BİLGİ"}, Answered)
    End Sub

    <Fact>
    Public Sub TransferOfKnownCardsOnlyGivesNoCompletionMessage()
        Person("EACS_73", "1003", "Mehmet")
        TransferAll()
        Assert.Equal("1", Scalar("EACS_74", "SELECT count(*) FROM Personnels"))
        ' When nothing is transferred, the label keeps its bare caption with no count.
        Assert.Equal("AKTARILAN :", Form.Label2.Text)
        Assert.Equal({"SORU"}, Answered)
    End Sub

    <Fact>
    Public Sub StopLeavesTheRestAndTheDepartmentsUndone()
        For Each card In {"1001", "1002", "1004", "1005"}
            Person("EACS_73", card, "P" & card)
        Next
        Open()
        Form.Button3.PerformClick()
        Form.Button1.PerformClick()
        ' This waits until the label first changes, meaning a row has gone over, and the second
        ' click on Button1 then stops the transfer.
        Pump(Function() Form.Label2.Text <> "AKTARILAN :")
        Form.Button1.PerformClick()
        Assert.False(Form.Timer1.Enabled)
        Assert.True(Form.dgAction.Enabled AndAlso Form.Button3.Enabled)
        Pump(Function() False, 1)
        ' EACS_74 holds card 1003 plus whatever was transferred. So with four source cards, at
        ' least 2 rows shows that something was transferred, and at most 4 shows that at least one
        ' was left behind.
        Assert.InRange(CInt(Scalar("EACS_74", "SELECT count(*) FROM Personnels")), 2, 4)
        ' ÜRETİM was not copied, so the test expects missing departments to be copied only when a
        ' transfer runs to its end.
        Assert.Equal("MUHASEBE", Scalar("EACS_74", "SELECT group_concat(department) FROM Departments"))
    End Sub
End Class
