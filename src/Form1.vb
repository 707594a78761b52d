Imports System.IO
''' <summary>
''' Form with two lists. ListBox2 holds every stadium read from stadiums.ini. ListBox1 holds the
''' user's ordered choice, which is loaded from and saved to setup.ini and later written into the
''' started game's memory by Button5_Click.
''' </summary>
Public Class Form1
    Dim stadiumsreader As FileStream
    Dim stadiumsbreader As BinaryReader
    Dim stadiumsbwriter As BinaryWriter
    Dim stadiumreader() As String
    ''' <summary>
    ''' Loop flag shared by every polling loop in Button5_Click. It is set to False before each loop
    ''' and set to True once that loop's writes are done, which ends the loop.
    ''' </summary>
    Dim codedecompressed As Boolean
    Dim lines() As String
    Dim stringc As Boolean
    ''' <summary>
    ''' Fixed 36-byte buffer that collects one line of an .ini file while Form1_Load parses it, so a
    ''' line longer than 36 bytes runs past its end. ReDim after each line clears it, so bytes the
    ''' line does not fill stay zero.
    ''' </summary>
    Dim stringn(0 To 35) As Byte
    ''' <summary>
    ''' Holds the UTF-8 bytes of one ListBox1 item while saving; GetBytes replaces the array, so its
    ''' real length is that of the encoded item.
    ''' </summary>
    Dim bytear(0 To 35) As Byte
    Dim j As Integer
    Dim enc As New System.Text.UTF8Encoding
    Dim temp
    Public Shared gameprocess As String
    ''' <summary>
    ''' Stadium numbers in ListBox1 order, one byte each, filled at the start of Button5_Click
    ''' before they are copied into the game's memory.
    ''' </summary>
    Public Shared stadiumlist(0 To 49) As Byte
    Dim z As Integer
    Dim nullcar As Boolean
    ''' <summary>
    ''' UTF-8 bytes of one ListBox1 item, read only to pull out the leading one- or two-digit
    ''' stadium number.
    ''' </summary>
    Dim idstad(0 To 2) As Byte
    Dim id As Integer
    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub
    Public Shared aow As Integer


    ''' <summary>
    ''' Starts the game and patches it in fixed steps. Each step polls a byte at a fixed address
    ''' until it holds the expected value, then writes the new values and moves on. The steps
    ''' therefore finish in the order written, and a step whose expected value never appears keeps
    ''' polling with no other exit.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        gameprocess = proccessname.Text
        ReDim stadiumlist(0 To ListBox1.Items.Count)
        ' Each item must begin with its number followed by a comma, as in the lines read from the
        ' .ini files.
        For i = 0 To ListBox1.Items.Count - 1
            idstad = enc.GetBytes(ListBox1.Items(i).ToString())
            ' A comma byte (44) in second place means a single digit, so "7,..." gives 55-48=7.
            ' Otherwise two digits are read, so "12,..." gives (49-48)*10+(50-48)=12.
            If idstad(1) = 44 Then
                stadiumlist(i) = idstad(0)
                stadiumlist(i) = stadiumlist(i) - 48
            Else
                stadiumlist(i) = (idstad(0) - 48) * 10 + (idstad(1) - 48)
            End If
            ReDim idstad(0 To 2)
        Next
        For i = 0 To ListBox1.Items.Count - 1

        Next
        ' Starts the name typed in proccessname with ".exe" appended, "pes2013.exe" by default.
        ' The memory steps below run after this call.
        Process.Start(gameprocess + ".exe")
        codedecompressed = False
        ' With rdb103 checked, the first address set is used; otherwise control jumps to label 101
        ' for the rdb101 addresses.
        If rdb103.Checked = False Then
            GoTo 101
        End If
        While codedecompressed = False
            ' Only &H529753 is checked here. Once it reads 49, the item count goes there and to
            ' &H5296FF, and each stadium number goes to consecutive bytes from &H13F2820, so item
            ' i lands at &H13F2820+i.
            If ReadMemory(Of Byte)(&H529753) = 49 Then
                WriteMemory(&H529753, CInt(ListBox1.Items.Count))
                WriteMemory(&H5296FF, CInt(ListBox1.Items.Count))

                For i = 0 To ListBox1.Items.Count - 1
                    WriteMemory(&H13F2820 + i, stadiumlist(i))
                    Console.WriteLine(i)
                Next
                codedecompressed = True
            End If
        End While
        codedecompressed = False
        ' The same item count is written at three more addresses, each waited on by its own loop
        ' in this order.
        While codedecompressed = False
            If ReadMemory(Of Byte)(&H8502E2) = 49 Then
                WriteMemory(&H8502E2, CInt(ListBox1.Items.Count))
                codedecompressed = True
            End If
        End While
        codedecompressed = False
        While codedecompressed = False
            If ReadMemory(Of Byte)(&H8502FD) = 49 Then
                WriteMemory(&H8502FD, CInt(ListBox1.Items.Count))
                codedecompressed = True
            End If
        End While
        codedecompressed = False
        While codedecompressed = False
            If ReadMemory(Of Byte)(&H85031B) = 49 Then
                WriteMemory(&H85031B, CInt(ListBox1.Items.Count))
                codedecompressed = True
            End If
        End While
        'first patch

        codedecompressed = False
        While codedecompressed = False
            ' All four bytes at &H529755..&H529758 must match before any is replaced with &H20
            ' &H28 &H3F &H1. The same four bytes also go to &H529701..&H529704, which are not
            ' checked.
            If ReadMemory(Of Byte)(&H529755) = &H68 And ReadMemory(Of Byte)(&H529756) = &H68 And ReadMemory(Of Byte)(&H529757) = &H40 And ReadMemory(Of Byte)(&H529758) = 1 Then
                WriteMemory(&H529755, CInt(&H20))
                WriteMemory(&H529701, CInt(&H20))
                WriteMemory(&H529756, CInt(&H28))
                WriteMemory(&H529702, CInt(&H28))
                WriteMemory(&H529757, CInt(&H3F))
                WriteMemory(&H529703, CInt(&H3F))
                WriteMemory(&H529758, CInt(&H1))
                WriteMemory(&H529704, CInt(&H1))
                codedecompressed = True
            End If
        End While

        codedecompressed = False
        While codedecompressed = False
            ' The same four replacement bytes go to three more places, each only after its own
            ' four original bytes match.
            If ReadMemory(Of Byte)(&H8502E4) = &HE0 And ReadMemory(Of Byte)(&H8502E5) = &H5 And ReadMemory(Of Byte)(&H8502E6) = &H46 And ReadMemory(Of Byte)(&H8502E7) = 1 Then
                WriteMemory(&H8502E4, CInt(&H20))
                WriteMemory(&H8502E5, CInt(&H28))
                WriteMemory(&H8502E6, CInt(&H3F))
                WriteMemory(&H8502E7, CInt(&H1))

                codedecompressed = True
            End If
        End While
        codedecompressed = False
        While codedecompressed = False
            If ReadMemory(Of Byte)(&H8502FF) = &HE0 And ReadMemory(Of Byte)(&H850300) = &H5 And ReadMemory(Of Byte)(&H850301) = &H46 And ReadMemory(Of Byte)(&H850302) = 1 Then
                WriteMemory(&H8502FF, CInt(&H20))
                WriteMemory(&H850300, CInt(&H28))
                WriteMemory(&H850301, CInt(&H3F))
                WriteMemory(&H850302, CInt(&H1))

                codedecompressed = True
            End If
        End While
        codedecompressed = False
        While codedecompressed = False
            If ReadMemory(Of Byte)(&H85031D) = &HE0 And ReadMemory(Of Byte)(&H85031E) = &H5 And ReadMemory(Of Byte)(&H85031F) = &H46 And ReadMemory(Of Byte)(&H850320) = 1 Then
                WriteMemory(&H85031D, CInt(&H20))
                WriteMemory(&H85031E, CInt(&H28))
                WriteMemory(&H85031F, CInt(&H3F))
                WriteMemory(&H850320, CInt(&H1))

                codedecompressed = True
            End If
        End While
        'second patch
        codedecompressed = False
        While codedecompressed = False
            ' Once &H532A4B reads 50, it and 36 more addresses up to &H532A8D each get 9. The
            ' addresses are not contiguous, so each line stands for one byte position.
            If ReadMemory(Of Byte)(&H532A4B) = 50 Then
                WriteMemory(&H532A4B, CInt(9))
                WriteMemory(&H532A55, CInt(9))
                WriteMemory(&H532A57, CInt(9))
                WriteMemory(&H532A60, CInt(9))
                WriteMemory(&H532A61, CInt(9))
                WriteMemory(&H532A62, CInt(9))
                WriteMemory(&H532A63, CInt(9))
                WriteMemory(&H532A64, CInt(9))
                WriteMemory(&H532A65, CInt(9))
                WriteMemory(&H532A6C, CInt(9))
                WriteMemory(&H532A6F, CInt(9))
                WriteMemory(&H532A71, CInt(9))
                WriteMemory(&H532A72, CInt(9))
                WriteMemory(&H532A73, CInt(9))
                WriteMemory(&H532A74, CInt(9))
                WriteMemory(&H532A75, CInt(9))
                WriteMemory(&H532A76, CInt(9))
                WriteMemory(&H532A77, CInt(9))
                WriteMemory(&H532A78, CInt(9))
                WriteMemory(&H532A79, CInt(9))
                WriteMemory(&H532A7A, CInt(9))
                WriteMemory(&H532A7B, CInt(9))
                WriteMemory(&H532A7D, CInt(9))
                WriteMemory(&H532A7E, CInt(9))
                WriteMemory(&H532A7F, CInt(9))
                WriteMemory(&H532A80, CInt(9))
                WriteMemory(&H532A81, CInt(9))
                WriteMemory(&H532A82, CInt(9))
                WriteMemory(&H532A85, CInt(9))
                WriteMemory(&H532A86, CInt(9))
                WriteMemory(&H532A87, CInt(9))
                WriteMemory(&H532A88, CInt(9))
                WriteMemory(&H532A89, CInt(9))
                WriteMemory(&H532A8A, CInt(9))
                WriteMemory(&H532A8B, CInt(9))
                WriteMemory(&H532A8C, CInt(9))
                WriteMemory(&H532A8D, CInt(9))
                codedecompressed = True
            End If
        End While
        ' Jumps past the rdb101 block, so only one address set is ever patched per run.
        GoTo finished
101:    While codedecompressed = False
            If ReadMemory(Of Byte)(&H529921) = 49 Then
                ' Unlike the rdb103 branch, the count is written to this one address only before
                ' the stadium bytes are copied from &H13F0F40.
                WriteMemory(&H529921, CInt(ListBox1.Items.Count))


                For i = 0 To ListBox1.Items.Count - 1
                    WriteMemory(&H13F0F40 + i, stadiumlist(i))
                    Console.WriteLine(i)
                Next


                codedecompressed = True
            End If
        End While
        codedecompressed = False
        While codedecompressed = False
            If ReadMemory(Of Byte)(&H84D212) = 49 Then
                WriteMemory(&H84D212, CInt(ListBox1.Items.Count))

                codedecompressed = True
            End If
        End While
        codedecompressed = False
        While codedecompressed = False
            If ReadMemory(Of Byte)(&H84D22D) = 49 Then
                WriteMemory(&H84D22D, CInt(ListBox1.Items.Count))
                codedecompressed = True
            End If
        End While
        codedecompressed = False
        While codedecompressed = False
            If ReadMemory(Of Byte)(&H84D24B) = 49 Then
                WriteMemory(&H84D24B, CInt(ListBox1.Items.Count))
                codedecompressed = True
            End If
        End While
        'first patch
        codedecompressed = False
        While codedecompressed = False
            ' Here the replacement bytes are &H40 &HF &H3F &H1, and they have no second unchecked
            ' copy as in the rdb103 branch.
            If ReadMemory(Of Byte)(&H529923) = &H50 And ReadMemory(Of Byte)(&H529924) = &H28 And ReadMemory(Of Byte)(&H529925) = &H40 And ReadMemory(Of Byte)(&H529926) = 1 Then
                WriteMemory(&H529923, CInt(&H40))
                WriteMemory(&H529924, CInt(&HF))
                WriteMemory(&H529925, CInt(&H3F))
                WriteMemory(&H529926, CInt(&H1))
                codedecompressed = True
            End If
        End While

        codedecompressed = False
        While codedecompressed = False
            If ReadMemory(Of Byte)(&H84D214) = &H38 And ReadMemory(Of Byte)(&H84D215) = &HBF And ReadMemory(Of Byte)(&H84D216) = &H45 And ReadMemory(Of Byte)(&H84D217) = 1 Then
                WriteMemory(&H84D214, CInt(&H40))
                WriteMemory(&H84D215, CInt(&HF))
                WriteMemory(&H84D216, CInt(&H3F))
                WriteMemory(&H84D217, CInt(&H1))

                codedecompressed = True
            End If
        End While
        codedecompressed = False
        While codedecompressed = False
            If ReadMemory(Of Byte)(&H84D22F) = &H38 And ReadMemory(Of Byte)(&H84D230) = &HBF And ReadMemory(Of Byte)(&H84D231) = &H45 And ReadMemory(Of Byte)(&H84D232) = 1 Then
                WriteMemory(&H84D22F, CInt(&H40))
                WriteMemory(&H84D230, CInt(&HF))
                WriteMemory(&H84D231, CInt(&H3F))
                WriteMemory(&H84D232, CInt(&H1))
                codedecompressed = True
            End If
        End While
        codedecompressed = False
        While codedecompressed = False
            If ReadMemory(Of Byte)(&H84D24D) = &H38 And ReadMemory(Of Byte)(&H84D24E) = &HBF And ReadMemory(Of Byte)(&H84D24F) = &H45 And ReadMemory(Of Byte)(&H84D250) = 1 Then
                WriteMemory(&H84D24D, CInt(&H40))
                WriteMemory(&H84D24E, CInt(&HF))
                WriteMemory(&H84D24F, CInt(&H3F))
                WriteMemory(&H84D250, CInt(&H1))

                codedecompressed = True
            End If
        End While
        'second patch


        codedecompressed = False
        While codedecompressed = False
            ' Each address in this list is its rdb103 counterpart plus &H120. For example,
            ' &H532A4B+&H120=&H532B6B, and &H532A8D+&H120=&H532BAD.
            If ReadMemory(Of Byte)(&H532B6B) = 50 Then
                WriteMemory(&H532B6B, CInt(9))
                WriteMemory(&H532B75, CInt(9))
                WriteMemory(&H532B77, CInt(9))
                WriteMemory(&H532B80, CInt(9))
                WriteMemory(&H532B81, CInt(9))
                WriteMemory(&H532B82, CInt(9))
                WriteMemory(&H532B83, CInt(9))
                WriteMemory(&H532B84, CInt(9))
                WriteMemory(&H532B85, CInt(9))
                WriteMemory(&H532B8C, CInt(9))
                WriteMemory(&H532B8F, CInt(9))
                WriteMemory(&H532B91, CInt(9))
                WriteMemory(&H532B92, CInt(9))
                WriteMemory(&H532B93, CInt(9))
                WriteMemory(&H532B94, CInt(9))
                WriteMemory(&H532B95, CInt(9))
                WriteMemory(&H532B96, CInt(9))
                WriteMemory(&H532B97, CInt(9))
                WriteMemory(&H532B98, CInt(9))
                WriteMemory(&H532B99, CInt(9))
                WriteMemory(&H532B9A, CInt(9))
                WriteMemory(&H532B9B, CInt(9))
                WriteMemory(&H532B9D, CInt(9))
                WriteMemory(&H532B9E, CInt(9))
                WriteMemory(&H532B9F, CInt(9))
                WriteMemory(&H532BA0, CInt(9))
                WriteMemory(&H532BA1, CInt(9))
                WriteMemory(&H532BA2, CInt(9))
                WriteMemory(&H532BA5, CInt(9))
                WriteMemory(&H532BA6, CInt(9))
                WriteMemory(&H532BA7, CInt(9))
                WriteMemory(&H532BA8, CInt(9))
                WriteMemory(&H532BA9, CInt(9))
                WriteMemory(&H532BAA, CInt(9))
                WriteMemory(&H532BAB, CInt(9))
                WriteMemory(&H532BAC, CInt(9))
                WriteMemory(&H532BAD, CInt(9))
                codedecompressed = True
            End If
        End While
finished:

    End Sub

    'Form load event
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i As Integer

        ' setup.ini must exist, because ReadAllLines throws otherwise. A nonzero line count
        ' converts to True, so an empty file leaves ListBox1 empty.
        If IO.File.ReadAllLines("setup.ini").Count Then
            lines = File.ReadAllLines("setup.ini")
            ' The file is read a second time as raw bytes. The line count from ReadAllLines
            ' decides how many entries are parsed.
            stadiumsreader = New FileStream("setup.ini", FileMode.Open)
            stadiumsbreader = New BinaryReader(stadiumsreader)

            For i = 1 To lines.Length
                stringc = False
                j = 0
                While stringc = False
                    ' Every line but the last ends at a CR, and Seek(1) then skips the LF after
                    ' it. The last line ends at a CR, as in files written by Button6_Click, or at
                    ' the end of the stream.
                    If i <> lines.Length Then
                        If stadiumsbreader.ReadByte() = 13 Then
                            stadiumsreader.Seek(1, SeekOrigin.Current)
                            stringc = True
                        Else
                            ' The check already consumed the byte, so the stream steps back one
                            ' byte and reads it again to store it. For "3,Arena" CR LF, seven
                            ' bytes are stored, then the stream lands on the next line.
                            stadiumsreader.Seek(-1, SeekOrigin.Current)
                            stringn(j) = stadiumsbreader.ReadByte()
                            j = (j + 1)
                        End If
                        'End check
                    ElseIf stadiumsreader.Position = stadiumsreader.Length OrElse stadiumsbreader.ReadByte() = 13 Then
                        stringc = True
                    Else
                        stadiumsreader.Seek(-1, SeekOrigin.Current)
                        stringn(j) = stadiumsbreader.ReadByte()
                        j = (j + 1)
                    End If

                End While
                ' GetString decodes all 36 bytes, so the item text carries trailing NUL characters
                ' after the name. Button6_Click drops these padding zeros when saving.
                ListBox1.Items.Add(enc.GetString(stringn))
                ReDim stringn(0 To 35)
            Next
            stadiumsbreader.Close()
            stadiumsreader.Close()
        End If

        ' stadiums.ini is parsed the same way, must exist and follows the same line end rule. Its
        ' entries fill ListBox2.
        lines = File.ReadAllLines("stadiums.ini")
        stadiumsreader = New FileStream("stadiums.ini", FileMode.Open)
        stadiumsbreader = New BinaryReader(stadiumsreader)
        For i = 1 To lines.Length
            stringc = False
            j = 0
            While stringc = False
                If i <> lines.Length Then
                    If stadiumsbreader.ReadByte() = 13 Then
                        stadiumsreader.Seek(1, SeekOrigin.Current)
                        stringc = True
                    Else
                        stadiumsreader.Seek(-1, SeekOrigin.Current)
                        stringn(j) = stadiumsbreader.ReadByte()
                        j = (j + 1)
                    End If
                    'End check
                ElseIf stadiumsreader.Position = stadiumsreader.Length OrElse stadiumsbreader.ReadByte() = 13 Then
                    stringc = True
                Else
                    stadiumsreader.Seek(-1, SeekOrigin.Current)
                    stringn(j) = stadiumsbreader.ReadByte()
                    j = (j + 1)
                End If

            End While

            ListBox2.Items.Add(enc.GetString(stringn))
            ReDim stringn(0 To 35)
        Next
        stadiumsbreader.Close()
        stadiumsreader.Close()
    End Sub

    'add stadium
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If ListBox2.SelectedItem IsNot Nothing Then
            ' Adds the same object to ListBox1, so duplicates are allowed and each occurrence
            ' becomes its own byte in stadiumlist.
            ListBox1.Items.Add(ListBox2.SelectedItem)
        End If
    End Sub

    'moves selected stadium up
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        'orders the selected item upward
        If ListBox1.SelectedIndex > 0 Then
            ' Swaps the item with the one above it. For index 2, item 2 takes item 1's value, the
            ' selection moves to 1, and then item 1 gets the saved value, so the selection follows
            ' the moved stadium. The > 0 test excludes the top item and no selection.
            temp = ListBox1.Items(ListBox1.SelectedIndex)
            ListBox1.Items(ListBox1.SelectedIndex) = ListBox1.Items(ListBox1.SelectedIndex - 1)
            ListBox1.SelectedIndex = ListBox1.SelectedIndex - 1
            ListBox1.Items(ListBox1.SelectedIndex) = temp
        End If
    End Sub

    'moves selected stadium down
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        'orders the selceced item down ward
        If ListBox1.SelectedIndex <> -1 AndAlso ListBox1.SelectedIndex <> ListBox1.Items.Count - 1 Then
            ' Mirror of the move up; no selection and the last item are excluded.
            temp = ListBox1.Items(ListBox1.SelectedIndex)
            ListBox1.Items(ListBox1.SelectedIndex) = ListBox1.Items(ListBox1.SelectedIndex + 1)
            ListBox1.SelectedIndex = ListBox1.SelectedIndex + 1
            ListBox1.Items(ListBox1.SelectedIndex) = temp
        End If
    End Sub

    'removes stadium
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If ListBox1.SelectedIndex <> -1 Then
            ' Shifts each later item up one place, then drops the last slot. For A,B,C with B
            ' selected, this gives A,C,C and then A,C.
            For i = ListBox1.SelectedIndex To ListBox1.Items.Count - 2
                ListBox1.Items(i) = ListBox1.Items(i + 1)
            Next
            ListBox1.Items.RemoveAt(ListBox1.Items.Count - 1)

        End If
    End Sub

    'ich save function
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' FileMode.Create makes a new setup.ini or empties the old one, so the saved list replaces
        ' what was there.
        stadiumsreader = New FileStream("setup.ini", FileMode.Create)
        stadiumsbreader = New BinaryReader(stadiumsreader)
        stadiumsbwriter = New BinaryWriter(stadiumsreader)
        For i = 0 To ListBox1.Items.Count - 1
            bytear = enc.GetBytes(ListBox1.Items(i).ToString())
            nullcar = False
            z = 0
            ' Items come from the 36-byte load buffer, so the loop stops at the first zero byte of
            ' the NUL padding or after 36 bytes.
            While nullcar = False And z <= 35
                If bytear(z) <> 0 Then
                    stadiumsbwriter.BaseStream.WriteByte(bytear(z))
                    z = (z + 1)
                Else
                    nullcar = True
                End If
            End While
            ' Writing CR LF after every entry, the last included, gives the line ending that
            ' Form1_Load's parser requires.
            stadiumsbwriter.BaseStream.WriteByte(13)
            stadiumsbwriter.BaseStream.WriteByte(10)
        Next
        stadiumsreader.Close()
        stadiumsbreader.Close()
        stadiumsbwriter.Close()
    End Sub
End Class
