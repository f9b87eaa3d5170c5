''' <summary>
''' Drives a Form1 that is never shown, the way the program joins its parts: Form1_Load builds the
''' grid and buttons, and the Private handlers are reached by reflection with the control that
''' raises them. A timer answers every message box or dialog that opens and keeps its caption.
''' </summary>
Public Class Harness
    Implements IDisposable

    Private Const Any As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Public ReadOnly Form As New Form1()
    Public ReadOnly Captions As New List(Of String)
    ' The button a message box is answered with; a box without it is closed.
    Public Answer As String = "Yes"
    Private WithEvents closer As New Timer With {.Interval = 20, .Enabled = True}

    Public Sub New()
        Invoke("Form1_Load", Form, EventArgs.Empty)
        Captions.Clear()
    End Sub

    Public Sub New(path As String)
        Me.New()
        Try
            Invoke("ReadFile", path)
        Catch
            ' Using never receives this harness, so its timer must stop here.
            Dispose()
            Throw
        End Try
    End Sub

    Public Function Invoke(name As String, ParamArray args() As Object) As Object
        Return GetType(Form1).GetMethod(name, Any).Invoke(Form, args)
    End Function

    ''' <summary>A field of Form1, or a WithEvents control, which is a property.</summary>
    Public Function Member(name As String) As Object
        Dim f As FieldInfo = GetType(Form1).GetField(name, Any)
        If f IsNot Nothing Then Return f.GetValue(Form)
        Return GetType(Form1).GetProperty(name, Any).GetValue(Form)
    End Function

    Public Sub SetField(name As String, value As Object)
        GetType(Form1).GetField(name, Any).SetValue(Form, value)
    End Sub

    ''' <summary>mapData and mobData entries by 1-based map number (boxed copies).</summary>
    Public Function Map(n As Integer) As Object
        Return CType(Member("mapData"), Array).GetValue(n - 1)
    End Function

    Public Function Mob(n As Integer) As Object
        Return CType(Member("mobData"), Array).GetValue(n - 1)
    End Function

    Public Function Box(i As Integer) As Button
        Return CType(Member("mapBox"), Button())(i)
    End Function

    Public Function Cell(i As Integer) As Label
        Return CType(Member("mapLabel"), Label())(i)
    End Function

    ''' <summary>Selects a palette button, as its Enter (or Click) event does.</summary>
    Public Sub Pick(i As Integer)
        Invoke("ClickBoxes", Box(i), EventArgs.Empty)
    End Sub

    Public Sub ClickCell(i As Integer, Optional button As MouseButtons = MouseButtons.Left)
        Invoke("ClickMap", Cell(i), New MouseEventArgs(button, 1, 0, 0, 0))
    End Sub

    ''' <summary>Opens a button's context menu as a right click does (WM_CONTEXTMENU to the
    ''' button, which sets the menu's SourceControl), then clicks the named item.</summary>
    Public Sub MenuPick(box As Integer, item As String)
        Dim b As Button = Me.Box(box)
        GetType(Control).GetMethod("WndProc", Any).Invoke(b, {Message.Create(b.Handle, &H7B, b.Handle, New IntPtr(-1))})
        Dim menu As ContextMenuStrip = b.ContextMenuStrip
        GetType(ToolStrip).GetMethod("OnItemClicked", Any).Invoke(menu, {New ToolStripItemClickedEventArgs(menu.Items(item))})
        menu.Close()
    End Sub

    Public Sub Click(control As String)
        Invoke(control & "_Click", Member(control), EventArgs.Empty)
    End Sub

    Private Sub closer_Tick(sender As Object, e As EventArgs) Handles closer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f Is Form Then Continue For
            Captions.Add(f.Text)
            Dim reply As Button = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = Answer)
            If reply IsNot Nothing Then reply.PerformClick() Else f.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        closer.Stop()
        closer.Dispose()
        Form.Dispose()
    End Sub
End Class

''' <summary>
''' Builds small archives in the layout the program reads: a 2-byte entry count, the 8-byte index
''' entries (file id, 3-byte offset, 2-byte length, pad) scrambled, then the segments in index order.
''' </summary>
Public Class Archive
    Public ReadOnly Names As New List(Of String)
    Public ReadOnly Segments As New List(Of Byte())

    Public Sub Add(name As String, data As Byte())
        Names.Add(name)
        Segments.Add(data)
    End Sub

    ''' <summary>Maps 1 (outdoor), 2 (not outdoor) and 3 (outdoor) with their MOB blocks, then
    ''' a segment that is neither.</summary>
    Public Shared Function Standard() As Archive
        Dim a As New Archive
        a.Add("MAZE0001.DAT", MapBytes(True))
        a.Add("MAZE0001.MOB", MobBytes({}, {1, 2, 0, 0, 1, 2, 1, 0}))
        a.Add("MAZE0002.DAT", MapBytes(False))
        a.Add("MAZE0002.MOB", MobBytes({}, {}))
        a.Add("MAZE0003.DAT", MapBytes(True))
        a.Add("MAZE0003.MOB", MobBytes({2, 1, 3, 1}, {4, 3, 2, 0}, {9, 9, 9, 9}))
        a.Add("OTHER.BIN", Enumerable.Range(0, 40).Select(Function(i) CByte(i)).ToArray())
        Return a
    End Function

    ''' <summary>814 bytes: cells 0–767 zero, image tables 782–813 counting 0–15.</summary>
    Public Shared Function MapBytes(outdoor As Boolean) As Byte()
        Dim d(813) As Byte
        For i = 0 To 15
            d(782 + i) = CByte(i)
            d(798 + i) = CByte(i)
        Next
        If outdoor Then d(781) = &H80
        Return d
    End Function

    ''' <summary>Object, monster and wall headers holding 1–16, then the three lists, each ending
    ''' in FFFFFFFF.</summary>
    Public Shared Function MobBytes(objects As Byte(), monsters As Byte(), Optional walls As Byte() = Nothing) As Byte()
        Dim d As New List(Of Byte)
        For i = 0 To 47
            d.Add(CByte(i Mod 16 + 1))
        Next
        For Each list In {objects, monsters, If(walls, {})}
            d.AddRange(list)
            d.AddRange({&HFF, &HFF, &HFF, &HFF})
        Next
        Return d.ToArray()
    End Function

    Public Shared Function NameHash(name As String) As UShort
        Dim t As Integer = 0
        For i = 0 To name.Length - 1
            t = (t + AscW(name(i))) And &HFFFF
            If i < name.Length - 1 Then t = ((t >> 7) Or (t << 9)) And &HFFFF
        Next
        Return CUShort(t)
    End Function

    ''' <summary>Each index byte from 2 on, less a key that starts at 172 and grows by 103,
    ''' rotated right by two bits.</summary>
    Public Shared Sub Scramble(buffer As Byte())
        Dim key As Integer = 172
        For p = 2 To buffer.Length - 1
            Dim v As Integer = (buffer(p) - key) And &HFF
            buffer(p) = CByte(((v >> 2) Or (v << 6)) And &HFF)
            key = (key + 103) And &HFF
        Next
    End Sub

    Public Function Bytes() As Byte()
        Dim index As New List(Of Byte)(BitConverter.GetBytes(CUShort(Names.Count)))
        Dim offset As Integer = 2 + 8 * Names.Count
        For i = 0 To Names.Count - 1
            index.AddRange(BitConverter.GetBytes(NameHash(Names(i))))
            index.AddRange(BitConverter.GetBytes(offset).Take(3))
            index.AddRange(BitConverter.GetBytes(CUShort(Segments(i).Length)))
            index.Add(0)
            offset += Segments(i).Length
        Next
        Dim head As Byte() = index.ToArray()
        Scramble(head)
        Return head.Concat(Segments.SelectMany(Function(s) s)).ToArray()
    End Function

    Public Function Save() As String
        Dim path As String = IO.Path.GetTempFileName()
        File.WriteAllBytes(path, Bytes())
        Return path
    End Function
End Class
