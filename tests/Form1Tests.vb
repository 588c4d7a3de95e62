''' <summary>
''' Each job through Form1 as the program creates it, on the driver's stand-in (stubs/PCI1230.c)
''' with a temporary cards folder. The form is shown and its messages run, so the timer ticks.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly m_cards As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Private m_form As vbDemo1.Form1

    Public Sub New()
        Environment.SetEnvironmentVariable("PCI1230_CARDS", m_cards)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_form IsNot Nothing Then m_form.Dispose()
        Directory.Delete(m_cards, True)
    End Sub

    ''' <summary>Writes card n's file: its input word and its output word.</summary>
    Private Sub SetCard(ByVal n As Integer, ByVal text As String)
        File.WriteAllText(Path.Combine(m_cards, n.ToString), text & vbLf)
    End Sub

    Private Function Card(ByVal n As Integer) As String
        Return File.ReadAllText(Path.Combine(m_cards, n.ToString)).Trim()
    End Function

    Private Function CardList() As ComboBox
        Return m_form.Controls.OfType(Of ComboBox)().Single()
    End Function

    ''' <summary>The boxes named prefix & 0 to prefix & 31, in bit order.</summary>
    Private Function Boxes(ByVal prefix As String) As CheckBox()
        Dim all = m_form.Controls.OfType(Of GroupBox)().SelectMany(Function(g) g.Controls.OfType(Of CheckBox)())
        Return Enumerable.Range(0, 32).Select(Function(n) all.Single(Function(b) b.Text = prefix & n)).ToArray()
    End Function

    Private Function Checked(ByVal prefix As String) As String
        Return String.Join(",", Boxes(prefix).Where(Function(b) b.Checked).Select(Function(b) b.Text))
    End Function

    ''' <summary>Shows the form and runs its messages until the condition holds, five seconds at most.</summary>
    Private Function RunUntil(ByVal condition As Func(Of Boolean)) As Boolean
        m_form.Show()
        Dim clock = Diagnostics.Stopwatch.StartNew()
        Do Until condition()
            If clock.Elapsed.TotalSeconds > 5 Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function

    <Fact>
    Public Sub StartListsTheCardsFoundFrom0To15AndSelectsTheFirst()
        SetCard(0, "0 0")
        SetCard(2, "0 0")
        SetCard(16, "0 0")
        m_form = New vbDemo1.Form1()
        Assert.Equal({"0", "2"}, CardList().Items.Cast(Of String)())
        Assert.Equal(0, CardList().SelectedIndex)
    End Sub

    <Fact>
    Public Sub CheckedOutputsAreWrittenAsOneWord()
        SetCard(0, "0 0")
        m_form = New vbDemo1.Form1()
        Boxes("DO")(0).Checked = True
        Boxes("DO")(3).Checked = True
        Assert.True(RunUntil(Function() Card(0) = "0 9"), Card(0))
        For Each box In Boxes("DO")
            box.Checked = True
        Next
        Assert.True(RunUntil(Function() Card(0) = "0 4294967295"), Card(0))
    End Sub

    <Fact>
    Public Sub InputWordIsShownOnTheInputBoxes()
        SetCard(0, "5 0")
        m_form = New vbDemo1.Form1()
        Boxes("DI")(1).Checked = True
        Boxes("DI")(31).Checked = True
        Assert.True(RunUntil(Function() Checked("DI") = "DI0,DI2"), Checked("DI"))
    End Sub

    <Fact>
    Public Sub SelectedCardGetsTheWritesAndReads()
        SetCard(0, "0 0")
        SetCard(1, "6 0")
        m_form = New vbDemo1.Form1()
        CardList().SelectedIndex = 1
        Boxes("DO")(1).Checked = True
        Assert.True(RunUntil(Function() Card(1) = "6 2" AndAlso Checked("DI") = "DI1,DI2"), Card(1) & " " & Checked("DI"))
        Assert.Equal("0 0", Card(0))
    End Sub
End Class
