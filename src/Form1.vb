' Copies selected personnel records from the EACS_73 database into EACS_74 on a local SQL Server
' instance, then copies any departments that are missing there. Form1_Load finds the server name
' from the registry, checks that EACS_73 exists and fills three grids: source personnel
' (dgAction), source departments (DataGridView2) and target personnel (DataGridView1). Button1
' starts Timer1. Each Timer1_Tick inserts at most one selected source row, using GridCount as a
' cursor that carries over between ticks. When no selected row is left, the tick stops the timer
' and copies departments. Each tick that does not skip a duplicate ends by reloading the target
' grid.
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.Win32

Public Class Form1
    ''' <summary>
    ''' Holds the text of the registry key found under Software\Microsoft. Form1_Load only checks it
    ''' for emptiness.
    ''' </summary>
    Private SQLVarmi As String = ""
    Private AnahtarAdi As String = ""
    ''' <summary>
    ''' Server part of every connection string in this form, set once in Form1_Load to the
    ''' SQLEXPRESS named instance or the default instance. Because it is Shared, all instances of
    ''' the form use the same value.
    ''' </summary>
    Private Shared SunucuAdi As String
#Region "ExitButtonClick"
    ''' <summary>
    ''' End stops the whole application at once, rather than closing the form through the usual
    ''' Close path.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        End
    End Sub
#End Region

#Region "Basic Functions"
    ''' <summary>
    ''' Connects to master with Windows authentication and reports whether sys.databases lists
    ''' EACS_73. Any row read makes the result True. Any exception, including a failed connection,
    ''' gives False, so an unreachable server looks the same as a missing database.
    ''' </summary>
    Private Function GetVeritabaniVarmi() As Boolean

        Dim sqlBaglantisi As New SqlClient.SqlConnection("Server=" & SunucuAdi & ";Database=Master;Integrated Security=SSPI;user=sa")
        Dim CheckCom = New SqlCommand("select * from sys.databases where name='EACS_73'", sqlBaglantisi)
        Dim myReader As SqlDataReader
        Dim Varmi As Boolean = False
        Try
            sqlBaglantisi.Open()
            myReader = CheckCom.ExecuteReader()
            While (myReader.Read = True)
                Varmi = True
            End While

        Catch ex As Exception
            Varmi = False
        Finally
            sqlBaglantisi.Close()
            sqlBaglantisi.Dispose()
            CheckCom.Dispose()
        End Try
        Return Varmi
    End Function

#End Region

    ''' <summary>
    ''' GridCount is the index just past the last selected source row taken by Timer1_Tick.
    ''' Aktarilan counts the rows that passed the card check and were saved in this run.
    ''' </summary>
    Private GridCount As Integer = 0
    Private Aktarilan As Integer = 0

#Region "Load"
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' The lookups below read HKLM. A missing subkey makes OpenSubKey return Nothing, and
        ' calling ToString on it throws, so each Try acts as an existence test.
        Dim mainKey As RegistryKey = Registry.LocalMachine
        ' OpenSubKey opens the key read-only, which needs no administrator rights.
        Dim SubKey As RegistryKey = mainKey.OpenSubKey("Software\Microsoft")
        Try
            ' Without a Microsoft SQL Server key, the form is hidden, an error is shown and the
            ' application ends before any grid is filled.
            SQLVarmi = SubKey.OpenSubKey("Microsoft SQL Server").ToString
        Catch ex As Exception
            Me.Hide()
            MessageBox.Show("SQL SERVER KURULU DEĞİL !", "HATA", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End Try
        ' SQLVarmi holds the key's name text, so this fallback check of MSSQL.1 runs only when
        ' that text is empty.
        If SQLVarmi = "" Then
            Try
                AnahtarAdi = SubKey.OpenSubKey("MSSQL.1").ToString
            Catch ex As Exception
                Me.Hide()
                MessageBox.Show("SQL SERVER KURULUM HATASI !", "HATA", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End Try
        End If

        SubKey = mainKey.OpenSubKey("Software\Microsoft\Microsoft SQL Server")
        Try
            ' If the SQLEXPRESS subkey exists, the named instance is used. Otherwise the exception
            ' picks "." (the default instance on this machine).
            AnahtarAdi = SubKey.OpenSubKey("SQLEXPRESS").ToString
            SunucuAdi = ".\SQLEXPRESS"
        Catch ex As Exception
            SunucuAdi = "."
        End Try

#Region "GridView For PersonnelDB"

        ' The database check runs before any grid loads, so a missing EACS_73 ends the program
        ' with a message.
        If GetVeritabaniVarmi() = False Then
            MessageBox.Show("AC-073 VeriTabanı Bulunamadı !", "HATA", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        Else

            Dim sqlBaglantisi As New SqlClient.SqlConnection("Server=" & SunucuAdi & ";Database=EACS_73;Integrated Security=SSPI;user=sa")
            Dim sorgu As New SqlClient.SqlDataAdapter("Select * From Personnels order by name asc", sqlBaglantisi)
            Dim veriseti As New DataSet

            Try
                ' A failed fill makes the form transparent before the error is shown, then the
                ' application ends.
                sorgu.Fill(veriseti, "Personnels")
                dgAction.DataSource = veriseti.Tables("Personnels")
            Catch ex As Exception
                Me.Opacity = 0

                MessageBox.Show("AC-073 Veirtabanı Bulunamadı !", "HATA", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
                Return
            End Try


            ' Source layout: column 1 is the card number, 8 to 10 are name, surname and
            ' department, 232 is the identity number and 256 holds the photo. Timer1_Tick and
            ' dgAction_CellClick read these same indexes.
            dgAction.Columns(0).Visible = False
            dgAction.Columns(2).Visible = False
            dgAction.Columns(3).Visible = False
            dgAction.Columns(4).Visible = False
            dgAction.Columns(5).Visible = False
            dgAction.Columns(6).Visible = False
            dgAction.Columns(7).Visible = False
            dgAction.Columns(1).HeaderText = "Kart No"
            dgAction.Columns(8).HeaderText = "Adı"
            dgAction.Columns(9).HeaderText = "Soyadı"
            dgAction.Columns(10).HeaderText = "Departmanı"
            dgAction.Columns(232).HeaderText = "TC"
            ' Widths are percentages of the grid width. VB's / is floating division and the result
            ' is rounded into the Integer width, so a grid 800 wide gives 800 / 100 * 19 = 152 for
            ' the card column.
            dgAction.Columns(1).Width = (dgAction.Width / 100 * 19)
            dgAction.Columns(8).Width = (dgAction.Width / 100 * 22)
            dgAction.Columns(9).Width = (dgAction.Width / 100 * 22)
            dgAction.Columns(10).Width = (dgAction.Width / 100 * 22)
            dgAction.Columns(232).Width = (dgAction.Width / 100 * 9)
            Try
                ' If the table has fewer than 258 columns, indexing past the end throws and the
                ' empty Catch ends the loop. Every column before that index is still hidden.
                For i = 11 To 257
                    dgAction.Columns(i).Visible = False
                Next
            Catch
            End Try
            ' Column 232 falls inside the hidden range, so it is shown again here, outside the Try
            ' so that it is shown even if the hiding loop stops early.
            dgAction.Columns(232).Visible = True

            ' An empty source table ends the program, since there would be nothing to copy.
            If dgAction.Rows.Count = 0 Then
                Me.Opacity = 0
                MessageBox.Show("VeriTabanında Kayıt Yok !", "HATA", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            Else
                Label1.Text = "AC-073 PERSONEL KAYITLARI TOPLAM KAYIT : " & dgAction.Rows.Count

#End Region

#Region "GridView For PersonnelDB2"

                Dim sqlBaglantisi1 As New SqlClient.SqlConnection("Server=" & SunucuAdi & ";Database=EACS_73;Integrated Security=SSPI;user=sa")
                Dim sorgu1 As New SqlClient.SqlDataAdapter("Select department, password  From Departments", sqlBaglantisi1)
                Dim veriseti1 As New DataSet

                ' This fill has no Try, so a failure here is not caught in this method. These rows
                ' are what the department copy at the end of an import reads: column 0 is the
                ' name, column 1 the password.
                sorgu1.Fill(veriseti1, "Department")
                DataGridView2.DataSource = veriseti1.Tables("Department")

                ' The target personnel come from EACS_74 and are used to skip card numbers that
                ' already exist there.
                Dim sqlBaglantisi_ As New SqlClient.SqlConnection("Server=" & SunucuAdi & ";Database=EACS_74;Integrated Security=SSPI;user=sa")
                Dim sorgu_ As New SqlClient.SqlDataAdapter("Select * From Personnels order by name asc", sqlBaglantisi_)
                Dim veriseti_ As New DataSet
                Try
                    sorgu_.Fill(veriseti_, "Personnels")
                    DataGridView1.DataSource = veriseti_.Tables("Personnels")
                Catch ex As Exception
                    Me.Opacity = 0

                    MessageBox.Show("AC-074 Veirtabanı Bulunamadı !", "HATA", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End
                End Try


                ' Target layout differs from the source: card number at 1, name, surname and
                ' department at 2 to 4, identity number at 90 and photo at 104.
                DataGridView1.Columns(0).Visible = False
                DataGridView1.Columns(6).Visible = False
                DataGridView1.Columns(7).Visible = False
                DataGridView1.Columns(1).HeaderText = "Kart No"
                DataGridView1.Columns(2).HeaderText = "Adı"
                DataGridView1.Columns(3).HeaderText = "Soyadı"
                DataGridView1.Columns(4).HeaderText = "Departmanı"
                DataGridView1.Columns(90).HeaderText = "TC"
                DataGridView1.Columns(1).Width = (DataGridView1.Width / 100 * 19)
                DataGridView1.Columns(2).Width = (DataGridView1.Width / 100 * 22)
                DataGridView1.Columns(3).Width = (DataGridView1.Width / 100 * 22)
                DataGridView1.Columns(4).Width = (DataGridView1.Width / 100 * 22)
                DataGridView1.Columns(90).Width = (DataGridView1.Width / 100 * 9)
                Try
                    ' The same early-stop pattern as the source grid applies. Column 90 is shown
                    ' again after the loop.
                    For i = 5 To 243
                        DataGridView1.Columns(i).Visible = False
                    Next

                Catch
                End Try
                DataGridView1.Columns(90).Visible = True
                Label3.Text = "AC-074 PERSONEL KAYITLARI TOPLAM KAYIT : " & DataGridView1.Rows.Count
#End Region
            End If
        End If
    End Sub
#End Region

#Region "Selection"
    ''' <summary>
    ''' Selects every source row, so that the next import takes all of them.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        dgAction.SelectAll()
    End Sub
#End Region

#Region "ImportButtonClick"
    ''' <summary>
    ''' Acts as a start/stop toggle. While Timer1 runs, a click stops it and restores the controls;
    ''' otherwise it asks for confirmation and starts the import.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If Timer1.Enabled = True Then
            Button1.BackgroundImage = My.Resources._1358
            Timer1.Enabled = False
            dgAction.Enabled = True
            Button3.Enabled = True
            ToolTip1.SetToolTip(Button1, "AC-074'e Aktar")
            Return
        End If


        ' The default button is No, so pressing Enter on the prompt cancels.
        If MessageBox.Show("Seçilen Kayıtlar AC-074'e Aktarılacak  EMİNMİSİNİZ?", "SORU", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Return
        Button1.BackgroundImage = My.Resources._1147
        ToolTip1.SetToolTip(Button1, "Durdur")
        ' The source grid and the select-all button are disabled while the timer runs, so the
        ' selection Timer1_Tick scans cannot change partway through.
        Timer1.Enabled = True
        dgAction.Enabled = False
        Button3.Enabled = False
        ' Resetting the cursor makes the scan start again from the first source row. Rows copied
        ' in an earlier run are skipped there as duplicates of the target grid.
        GridCount = 0
        Label2.Text = "AKTARILAN :"
        Aktarilan = 0
        Label4.Text = "KAYIT EDİLEN "

    End Sub
#End Region

#Region "GridClickEvent"
    Private Sub dgAction_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgAction.CellClick

        ' Only the photo column reacts. Its value is the image's byte array, and a DBNull cell is
        ' ignored.
        If dgAction.CurrentCell.ColumnIndex = 256 Then
            If dgAction.CurrentRow.Cells(256).Value Is DBNull.Value Then Return
            Dim stream As New MemoryStream(CType(dgAction.CurrentRow.Cells(256).Value, Byte()))
            ' A Bitmap is decoded first only to size GercekBoyut to the picture's pixel width and
            ' height. The image shown is then created from the same stream.
            Dim bmpSource As Bitmap = New Bitmap(stream)
            GercekBoyut.Width = bmpSource.Width
            GercekBoyut.Height = bmpSource.Height
            Using ms As MemoryStream = stream
                Dim returnImage As Image = Image.FromStream(stream)
                GercekBoyut.PictureBox3.Image = returnImage
            End Using
            stream.Dispose()
            GercekBoyut.Text = dgAction.CurrentRow.Cells(8).Value & " " & dgAction.CurrentRow.Cells(9).Value & " GERÇEK RESİM BOYUTU"
            ' Shown modally, so the grid stays blocked until the photo window is closed.
            GercekBoyut.ShowDialog()

        End If
    End Sub

    ''' <summary>
    ''' Same as dgAction_CellClick but for the target layout: photo at column 104, name parts at 1
    ''' and 2.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick

        If DataGridView1.CurrentCell.ColumnIndex = 104 Then
            If DataGridView1.CurrentRow.Cells(104).Value Is DBNull.Value Then Return
            Dim stream As New MemoryStream(CType(DataGridView1.CurrentRow.Cells(104).Value, Byte()))
            Dim bmpSource As Bitmap = New Bitmap(stream)
            GercekBoyut.Width = bmpSource.Width
            GercekBoyut.Height = bmpSource.Height
            Using ms As MemoryStream = stream
                Dim returnImage As Image = Image.FromStream(stream)
                GercekBoyut.PictureBox3.Image = returnImage
            End Using
            stream.Dispose()
            GercekBoyut.Text = DataGridView1.CurrentRow.Cells(1).Value & " " & DataGridView1.CurrentRow.Cells(2).Value & " GERÇEK RESİM BOYUTU"
            GercekBoyut.ShowDialog()
        End If
    End Sub
#End Region

#Region "ImportTick"
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim Selected As Boolean = False
        ' Finds the next selected row at or after GridCount. GridCount is then set one past it, so
        ' that row is GridCount - 1 for the rest of the tick. Example: rows 2 and 5 selected and
        ' GridCount 0: the first tick takes row 2 (GridCount 3), the next takes row 5 (GridCount
        ' 6), and the third finds none and finishes.
        For i = GridCount To dgAction.Rows.Count - 1
            If dgAction.Rows(i).Selected = True Then
                GridCount = i + 1
                Selected = True
                Exit For
            End If
        Next


        If Selected = True Then
            For y = 0 To DataGridView1.Rows.Count - 1
                ' If the card number is already in the target grid, the tick returns without
                ' inserting or reloading. The cursor has already moved, so that row is not tried
                ' again.
                If DataGridView1.Rows(y).Cells(1).Value = dgAction.Rows(GridCount - 1).Cells(1).Value Then Return
            Next


#Region "VeriEkleme"


#Region "stringcode"

            ' Column list for the insert: 50 named columns here, then gate0 to gate75 added below,
            ' 126 in all. The values clause must keep exactly this order.
            Dim strKomut As String = "(zaman1control,zaman1start,zaman1finish,zaman2control,zaman2start,zaman2finish,zaman3control,zaman3start,zaman3finish,pazartesi,sali,carsamba,persembe,cuma,cumartesi,pazar,KartAta,PersonelDelete,IzinDurumu,IzinTarihi,kartupdate,YetkiUpdate, kartrecord, BirthDate, PersPhoto, PersVoice, BloodGroup, persid, name, surname, department, sifre1, mobil, phone, IdentityNo, SSK, address, apb, voice, sesdosyaismi, IdentitySeri, BirthPlace, Identity_Seri_No, MotherName, MaritarStatus, FatherName, School, E_Mail, PlakaNo, ZiyaretEdilen,"
            Dim TC As String
            Dim ResimBasimi, AresiveKisiler As Boolean
            Dim PersVoice() As Byte
            ' The trailing comma left by this loop is cut off by the Mid call on the next line
            ' that changes strKomut.
            For i = 0 To 75
                strKomut = strKomut & "gate" & i & ","
            Next
            TC = dgAction.Rows(GridCount - 1).Cells(232).Value.ToString
            ResimBasimi = dgAction.Rows(GridCount - 1).Cells(28).Value
            AresiveKisiler = False
            ' Values are either parameters or fixed literals. The literal slots (BloodGroup and
            ' the later text fields) are written straight into the SQL text and so need no
            ' parameter.
            strKomut = Mid(strKomut, 1, strKomut.Length - 1) & ") values (@zaman1control,@zaman1start,@zaman1finish,@zaman2control,@zaman2start,@zaman2finish,@zaman3control,@zaman3start,@zaman3finish,@pazartesi,@sali,@carsamba,@persembe,@cuma,@cumartesi,@pazar,@KartAta,@PersonelDelete,@IzinDurumu,@IzinTarihi,@kartupdate,@YetkiUpdate, @kartrecord, @BirthDate, @PersPhoto, @PersVoice, '" & " " & "' ,@persid ,@name ,@surname ,@department ,@sifre1 ,'" & _
                    "" & "' ,'" & "" & "' ,@IdentityNo ,'" & "" & "' ,'" & "" & "' ,@apb ,@voice ,'" & "" & "' ,'" & "" & "' ,'" & "" & "' ,'" & "" & "' ,'" & "" & "' ,'" & "" & "' ,'" & "" & "' ,'" & "" & "' ,'" & "" & "' ,'" & "" & "','" & "" & "' ,"

            ' Every gate column receives the literal '1'.
            For i = 0 To 75
                strKomut = strKomut & "'1',"
            Next
            ' Creates a one-element byte array, so PersVoice is stored as a single zero byte
            ' rather than NULL.
            ReDim PersVoice(0)
            strKomut = Mid(strKomut, 1, strKomut.Length - 1) & ")"

#End Region

            Dim sqlBaglantisi2 As New SqlClient.SqlConnection("Server=" & SunucuAdi & ";Database=EACS_74;Integrated Security=SSPI;user=sa")
            Dim YeniKayit As New SqlClient.SqlCommand("Insert Into Personnels" & strKomut, sqlBaglantisi2)

            ' Appending "" turns a DBNull cell into text before it becomes a parameter.
            YeniKayit.Parameters.AddWithValue("@persid", dgAction.Rows(GridCount - 1).Cells(1).Value & "")
            YeniKayit.Parameters.AddWithValue("@name", dgAction.Rows(GridCount - 1).Cells(8).Value & "")
            YeniKayit.Parameters.AddWithValue("@surname", dgAction.Rows(GridCount - 1).Cells(9).Value & "")
            YeniKayit.Parameters.AddWithValue("@department", dgAction.Rows(GridCount - 1).Cells(10).Value & "")
            ' The stored value joins cells 26 and 27. For example, "12" and "34" give "1234".
            YeniKayit.Parameters.AddWithValue("@sifre1", dgAction.Rows(GridCount - 1).Cells(26).Value & dgAction.Rows(GridCount - 1).Cells(27).Value & "")
            YeniKayit.Parameters.AddWithValue("@IdentityNo", TC)
            ' CStr of a Boolean gives "True" or "False", so apb and voice are stored as that text.
            YeniKayit.Parameters.AddWithValue("@apb", CStr(ResimBasimi))
            YeniKayit.Parameters.AddWithValue("@voice", CStr(AresiveKisiler))

            YeniKayit.Parameters.Add("@PersVoice", SqlDbType.Image).Value = PersVoice

            YeniKayit.Parameters.Add("@PersPhoto", SqlDbType.Image).Value = DBNull.Value
            ' The date fields and the three schedule windows are all set to the current time. The
            ' day flags are False and the control flags are 0.
            YeniKayit.Parameters.Add("@BirthDate", SqlDbType.DateTime).Value = Now
            YeniKayit.Parameters.Add("@kartrecord", SqlDbType.Int).Value = 1
            YeniKayit.Parameters.Add("@kartupdate", SqlDbType.Int).Value = 1
            YeniKayit.Parameters.Add("@YetkiUpdate", SqlDbType.Int).Value = 3
            YeniKayit.Parameters.Add("@IzinDurumu", SqlDbType.Bit).Value = False
            YeniKayit.Parameters.Add("@IzinTarihi", SqlDbType.DateTime).Value = Now
            YeniKayit.Parameters.Add("@PersonelDelete", SqlDbType.Int).Value = 1
            YeniKayit.Parameters.Add("@KartAta", SqlDbType.Int).Value = 1
            YeniKayit.Parameters.Add("@pazartesi", SqlDbType.Bit).Value = False
            YeniKayit.Parameters.Add("@sali", SqlDbType.Bit).Value = False
            YeniKayit.Parameters.Add("@carsamba", SqlDbType.Bit).Value = False
            YeniKayit.Parameters.Add("@persembe", SqlDbType.Bit).Value = False
            YeniKayit.Parameters.Add("@cuma", SqlDbType.Bit).Value = False
            YeniKayit.Parameters.Add("@cumartesi", SqlDbType.Bit).Value = False
            YeniKayit.Parameters.Add("@pazar", SqlDbType.Bit).Value = False
            YeniKayit.Parameters.Add("@zaman1control", SqlDbType.Int).Value = 0
            YeniKayit.Parameters.Add("@zaman1start", SqlDbType.DateTime).Value = Now
            YeniKayit.Parameters.Add("@zaman1finish", SqlDbType.DateTime).Value = Now
            YeniKayit.Parameters.Add("@zaman2control", SqlDbType.Int).Value = 0
            YeniKayit.Parameters.Add("@zaman2start", SqlDbType.DateTime).Value = Now
            YeniKayit.Parameters.Add("@zaman2finish", SqlDbType.DateTime).Value = Now
            YeniKayit.Parameters.Add("@zaman3control", SqlDbType.Int).Value = 0
            YeniKayit.Parameters.Add("@zaman3start", SqlDbType.DateTime).Value = Now
            YeniKayit.Parameters.Add("@zaman3finish", SqlDbType.DateTime).Value = Now

            Try
                ' A new connection is opened and closed for each row. ClearAllPools in the Finally
                ' step also drops every pooled connection each time.
                sqlBaglantisi2.Open()
                YeniKayit.ExecuteNonQuery()
                ' Counted only once the row is saved.
                Aktarilan += 1
                Label2.Text = "AKTARILAN : " & Aktarilan
                Label4.Text = "KAYIT EDİLEN " & Aktarilan
            Catch ex As Exception
                ' The row was not saved: the error is shown, and the timer waits while it is open.
                Timer1.Enabled = False
                ' The failing row's card number is shown. GridCount has already moved past that
                ' row, so the import goes on with the next one.
                MessageBox.Show(dgAction.Rows(GridCount - 1).Cells(1).Value & " : " & ex.Message, "HATA", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Timer1.Enabled = True
            Finally
                sqlBaglantisi2.Close()
                SqlClient.SqlConnection.ClearAllPools()
                sqlBaglantisi2.Dispose()
                YeniKayit.Dispose()
            End Try

#End Region

        Else
            ' No selected row remains: the controls go back to the idle state, the same as a stop
            ' click in Button1_Click.
            Button1.BackgroundImage = My.Resources._1358
            Timer1.Enabled = False
            dgAction.Enabled = True
            Button3.Enabled = True
            ToolTip1.SetToolTip(Button1, "AC-074'e Aktar")

#Region "DepartmentExport"
            ' Copies each source department that EACS_74 lacks, matched by name. A failed insert
            ' shows its message, and the loop moves on to the next department.
            For i = 0 To DataGridView2.Rows.Count - 1
                Dim sqlBaglantisi1 As New SqlClient.SqlConnection("Server=" & SunucuAdi & ";Database=EACS_74;Integrated Security=SSPI;user=sa")
                Dim sorgu1 As New SqlClient.SqlDataAdapter("Select * From Departments  where department=@department", sqlBaglantisi1)
                sorgu1.SelectCommand.Parameters.AddWithValue("@department", DataGridView2.Rows(i).Cells(0).Value & "")
                Dim veriseti1 As New DataSet

                sorgu1.Fill(veriseti1, "Departments")
                If veriseti1.Tables(0).Rows.Count = 0 Then
                    Dim sqlBaglantisi2 As New SqlClient.SqlConnection("Server=" & SunucuAdi & ";Database=EACS_74;Integrated Security=SSPI;user=sa")
                    Dim strKomut As String = "Insert Into Departments (department,password) values (@department,@password)"
                    Dim NewOne As New SqlClient.SqlCommand(strKomut, sqlBaglantisi2)
                    NewOne.Parameters.Add("@department", SqlDbType.NVarChar).Value = DataGridView2.Rows(i).Cells(0).Value
                    NewOne.Parameters.Add("@password", SqlDbType.NVarChar).Value = DataGridView2.Rows(i).Cells(1).Value
                    Try
                        sqlBaglantisi2.Open()
                        NewOne.ExecuteNonQuery()
                    Catch ex As Exception
                        MessageBox.Show(DataGridView2.Rows(i).Cells(0).Value & " : " & ex.Message, "HATA", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Finally
                        sqlBaglantisi2.Close()
                        SqlClient.SqlConnection.ClearAllPools()
                        sqlBaglantisi2.Dispose()
                        NewOne.Dispose()
                    End Try
                End If
            Next
#End Region
            ' The completion message appears only if at least one row was saved.
            If Aktarilan = 0 Then
            Else
                MessageBox.Show("KAYIT İŞLEMİ TAMAMLANDI !", "BİLGİ", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If


        ' Reloads the target grid after an insert, a failed insert or the end of the run, so the
        ' duplicate check at the next tick sees the rows added so far.
        Dim sqlBaglantisi_ As New SqlClient.SqlConnection("Server=" & SunucuAdi & ";Database=EACS_74;Integrated Security=SSPI;user=sa")
        Dim sorgu_ As New SqlClient.SqlDataAdapter("Select * From Personnels order by name asc", sqlBaglantisi_)
        Dim veriseti_ As New DataSet
        sorgu_.Fill(veriseti_, "Personnels")
        DataGridView1.DataSource = veriseti_.Tables("Personnels")
        DataGridView1.Columns(0).Visible = False
        DataGridView1.Columns(6).Visible = False
        DataGridView1.Columns(7).Visible = False
        DataGridView1.Columns(1).HeaderText = "Kart No"
        DataGridView1.Columns(2).HeaderText = "Adı"
        DataGridView1.Columns(3).HeaderText = "Soyadı"
        DataGridView1.Columns(4).HeaderText = "Departmanı"
        DataGridView1.Columns(90).HeaderText = "TC"
        DataGridView1.Columns(0).Visible = False
        DataGridView1.Columns(1).Width = (DataGridView1.Width / 100 * 19)
        DataGridView1.Columns(2).Width = (DataGridView1.Width / 100 * 22)
        DataGridView1.Columns(3).Width = (DataGridView1.Width / 100 * 22)
        DataGridView1.Columns(4).Width = (DataGridView1.Width / 100 * 22)
        DataGridView1.Columns(90).Width = (DataGridView1.Width / 100 * 9)
        Try
            For i = 5 To 243
                DataGridView1.Columns(i).Visible = False
            Next

        Catch
        End Try
        DataGridView1.Columns(90).Visible = True
        ' Scrolls to and selects the last target row.
        DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.Rows.Count - 1
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Selected = True
    End Sub
#End Region

#Region "SelectedRowCountChanged"
    Private Sub dgAction_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgAction.SelectionChanged

        ' Updated on each selection change, so the label shows how many rows the next import will
        ' take.
        Label5.Text = "SEÇİLEN : " & dgAction.SelectedRows.Count
    End Sub
#End Region

End Class
