<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One test a job, each on a shown Form1 in its own working folder holding its own ini files, the
''' buttons clicked as a user clicks them.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Three entries, each ending in CrLf, in id order. This is the default stadiums.ini and also
    ''' serves as a full setup list. Index 2 is "12,Eastgate Arena".
    ''' </summary>
    Const Stadiums = "1,North Park" & vbCrLf & "7,Victoria Ground" & vbCrLf & "12,Eastgate Arena" & vbCrLf
    ''' <summary>
    ''' Captured when the instance is built, before Start changes the working folder, so Dispose can
    ''' restore it.
    ''' </summary>
    ReadOnly startFolder As String = Directory.GetCurrentDirectory()
    ''' <summary>
    ''' The random name gives each test instance its own folder. Repeated Start calls in one test
    ''' reuse it and overwrite both ini files.
    ''' </summary>
    ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ReadOnly forms As New List(Of Form1)

    Private Function Start(setup As String, Optional stadiumsIni As String = Stadiums) As Form1
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "setup.ini"), setup)
        File.WriteAllText(Path.Combine(folder, "stadiums.ini"), stadiumsIni)
        ' The form is built only after the working folder points here, so it reads these ini files
        ' by relative path. The process-wide working folder is why parallel test runs are
        ' disabled.
        Directory.SetCurrentDirectory(folder)
        Dim form As New Form1
        forms.Add(form)
        ' Showing the form raises its Load event, which fills both lists.
        form.Show()
        Return form
    End Function

    ''' <summary>The entries as a user reads them, without the NUL padding of the load buffer.</summary>
    Private Shared Function Entries(list As ListBox) As String()
        Return list.Items.Cast(Of Object).Select(Function(item) item.ToString().TrimEnd(ChrW(0))).ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The game processes are killed and awaited before the folder is deleted, so the copied
        ' pes2013.exe is no longer running. The working folder is restored first because it cannot
        ' be deleted while in use.
        forms.ForEach(Sub(form) form.Dispose())
        For Each game In Process.GetProcessesByName("pes2013")
            game.Kill()
            game.WaitForExit()
        Next
        Directory.SetCurrentDirectory(startFolder)
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub StartFillsLeftListFromSetupAndRightListFromStadiums()
        Dim form = Start("12,Eastgate Arena" & vbCrLf & "1,North Park" & vbCrLf)
        Assert.Equal({"12,Eastgate Arena", "1,North Park"}, Entries(form.ListBox1))
        Assert.Equal({"1,North Park", "7,Victoria Ground", "12,Eastgate Arena"}, Entries(form.ListBox2))
        ' Reuses the same folder: an empty setup.ini gives an empty left list.
        Assert.Empty(Entries(Start("").ListBox1))
        ' Files without a final CrLf still yield their last entry.
        Dim unended = Start("7,Victoria Ground", "1,North Park" & vbCrLf & "12,Eastgate Arena")
        Assert.Equal({"7,Victoria Ground"}, Entries(unended.ListBox1))
        Assert.Equal({"1,North Park", "12,Eastgate Arena"}, Entries(unended.ListBox2))
    End Sub

    <Fact>
    Public Sub AddPutsSelectedStadiumAtTheEndAndNothingWithoutSelection()
        Dim form = Start("1,North Park" & vbCrLf)
        ' Nothing is selected in ListBox2, so Add leaves the list unchanged.
        form.Button1.PerformClick()
        Assert.Equal({"1,North Park"}, Entries(form.ListBox1))
        form.ListBox2.SelectedIndex = 2
        form.Button1.PerformClick()
        Assert.Equal({"1,North Park", "12,Eastgate Arena"}, Entries(form.ListBox1))
    End Sub

    <Fact>
    Public Sub RemoveDropsSelectedStadiumAndKeepsOrder()
        Dim form = Start(Stadiums)
        ' No selection, so Remove keeps all three entries.
        form.Button2.PerformClick()
        Assert.Equal(3, form.ListBox1.Items.Count)
        form.ListBox1.SelectedIndex = 1
        form.Button2.PerformClick()
        Assert.Equal({"1,North Park", "12,Eastgate Arena"}, Entries(form.ListBox1))
    End Sub

    <Fact>
    Public Sub UpAndDownMoveSelectedStadiumAndSelectionFollows()
        Dim form = Start(Stadiums)
        form.ListBox1.SelectedIndex = 2
        form.Button3.PerformClick()
        Assert.Equal({"1,North Park", "12,Eastgate Arena", "7,Victoria Ground"}, Entries(form.ListBox1))
        Assert.Equal(1, form.ListBox1.SelectedIndex)
        ' The first Down moves 12 back to index 2. The second does nothing because 12 is already
        ' last, and the selection stays 2.
        form.Button4.PerformClick()
        form.Button4.PerformClick()
        Assert.Equal({"1,North Park", "7,Victoria Ground", "12,Eastgate Arena"}, Entries(form.ListBox1))
        Assert.Equal(2, form.ListBox1.SelectedIndex)
        form.ListBox1.SelectedIndex = 0
        ' Up at index 0 changes nothing.
        form.Button3.PerformClick()
        Assert.Equal({"1,North Park", "7,Victoria Ground", "12,Eastgate Arena"}, Entries(form.ListBox1))
        Assert.Equal(0, form.ListBox1.SelectedIndex)
    End Sub

    <Fact>
    Public Sub SaveWritesLeftListWithCrLfAndNextStartLoadsIt()
        Dim form = Start("12,Eastgate Arena" & vbCrLf)
        form.ListBox2.SelectedIndex = 0
        form.Button1.PerformClick()
        form.Button6.PerformClick()
        ' Every line ends in CrLf, the last line included.
        Assert.Equal("12,Eastgate Arena" & vbCrLf & "1,North Park" & vbCrLf, File.ReadAllText("setup.ini"))
        ' A new form in the same working folder loads the saved file.
        Dim again As New Form1
        forms.Add(again)
        again.Show()
        Assert.Equal({"12,Eastgate Arena", "1,North Park"}, Entries(again.ListBox1))
    End Sub

    ''' <summary>
    ''' Clicks Run PES with three stadiums, one of them two-digit, with the stand-in game in the working
    ''' folder, and reads the game's memory back through the program's own ReadMemory.
    ''' </summary>
    Private Sub RunPes(version As String, counts As Integer(), stadiumsAt As Integer, pointers As Integer(), pointer As Byte(), nines As Integer())
        Dim form = Start("7,Victoria Ground" & vbCrLf & "12,Eastgate Arena" & vbCrLf & "1,North Park" & vbCrLf)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pes2013.exe"), "pes2013.exe")
        ' Without this click, the 1.03 address set applies.
        If version = "1.01" Then form.rdb101.PerformClick()
        form.Button5.PerformClick()
        ' ReadMemory gives 0 while no pes2013 runs, so these checks also show the game was
        ' started.
        For Each address In counts
            Assert.Equal(3, ReadMemory(Of Byte)(address))
        Next
        ' The ids are written in setup order to consecutive bytes, and 12 lands as a single byte.
        Assert.Equal({7, 12, 1}, {0, 1, 2}.Select(Function(i) CInt(ReadMemory(Of Byte)(stadiumsAt + i))))
        For Each address In pointers
            ' The four consecutive bytes at each address must equal the given bytes.
            Assert.Equal(pointer, {0, 1, 2, 3}.Select(Function(i) ReadMemory(Of Byte)(address + i)))
        Next
        For Each address In nines
            Assert.Equal(9, ReadMemory(Of Byte)(address))
        Next
    End Sub

    <Fact>
    Public Sub RunPes103WritesChoiceAndPatchesIntoGame()
        ' Each pointer address is its count address plus 2, e.g. &H529753 + 2 = &H529755. Version
        ' 1.03 has five such pairs.
        RunPes("1.03", {&H529753, &H5296FF, &H8502E2, &H8502FD, &H85031B}, &H13F2820,
               {&H529755, &H529701, &H8502E4, &H8502FF, &H85031D}, {&H20, &H28, &H3F, 1}, {&H532A4B, &H532A8D})
    End Sub

    <Fact>
    Public Sub RunPes101WritesChoiceAndPatchesIntoGame()
        ' Version 1.01 has four pairs, e.g. &H84D212 + 2 = &H84D214, with different stadium,
        ' pointer and nine addresses.
        RunPes("1.01", {&H529921, &H84D212, &H84D22D, &H84D24B}, &H13F0F40,
               {&H529923, &H84D214, &H84D22F, &H84D24D}, {&H40, &HF, &H3F, 1}, {&H532B6B, &H532BAD})
    End Sub
End Class
