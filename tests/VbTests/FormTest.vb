<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts a program through its entry point on a thread of its own, as its start object runs it,
''' and drives its main form on that thread. Every action closes the message boxes it raises and
''' returns their texts. The form is closed after each test.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Const Any As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
    Shared ReadOnly Frames As String = Path.Combine(Path.GetTempPath(), "drawutil-" & Guid.NewGuid().ToString("N"))
    Protected ReadOnly Form As Form
    Private bClosed As Boolean

    Shared Sub New()
        Directory.CreateDirectory(Frames)
        Environment.SetEnvironmentVariable("DRAWUTIL_DIR", Frames)
    End Sub

    Protected Sub New(ByVal FormType As Type)
        Dim Entry As MethodInfo = FormType.Assembly.EntryPoint
        Dim Args As Object() = If(Entry.GetParameters().Length = 0, Nothing, New Object() {New String() {}})
        Dim Program As New Thread(Sub() Entry.Invoke(Nothing, Args))
        Program.SetApartmentState(ApartmentState.STA)
        Program.IsBackground = True
        Program.Start()
        Dim Main As Func(Of Form, Boolean) = Function(F) F.GetType() Is FormType AndAlso F.IsHandleCreated AndAlso F.Visible
        Wait(Function() FindForm(Main) IsNot Nothing)
        Form = FindForm(Main)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not bClosed Then Close()
    End Sub

    Protected Function Close() As List(Of String)
        bClosed = True
        Return Run(AddressOf Form.Close)
    End Function

    ''' <summary>Runs Action on the form's thread; closes and returns the message boxes it shows.</summary>
    Protected Function Run(ByVal Action As Action) As List(Of String)
        Dim bDone As Boolean = False
        Dim Failure As Exception = Nothing
        Form.BeginInvoke(Sub()
                             Try
                                 Action()
                             Catch e As Exception
                                 Failure = e
                             End Try
                             bDone = True
                         End Sub)
        Dim Boxes As New List(Of String)
        Wait(Function()
                 Dim Box As Form = FindForm(Function(F) F.GetType().Name = "MessageBoxForm" AndAlso F.Visible)
                 If Box Is Nothing Then Return bDone
                 Box.Invoke(Sub()
                                Boxes.Add(CStr(Box.GetType().GetField("msgbox_text", Any).GetValue(Box)))
                                Box.Close()
                            End Sub)
                 Return False
             End Function)
        If Failure IsNot Nothing Then Throw New TargetInvocationException(Failure)
        Return Boxes
    End Function

    ''' <summary>Clicks a button or check box as the mouse would.</summary>
    Protected Function Click(ByVal Name As String) As List(Of String)
        Return Run(Sub() Press(Name))
    End Function

    Private Sub Press(ByVal Name As String)
        Dim C As Object = Member(Name)
        If TypeOf C Is Control Then Assert.True(CType(C, Control).Enabled, Name & " is disabled")
        C.GetType().GetMethod("OnClick", Any, Nothing, New Type() {GetType(EventArgs)}, Nothing).Invoke(C, New Object() {EventArgs.Empty})
    End Sub

    Protected Function Type(ByVal Box As String, ByVal Value As Object, ByVal Button As String) As List(Of String)
        Run(Sub() CType(Member(Box), Control).Text = Value.ToString())
        Return Click(Button)
    End Function

    ''' <summary>A field of the form, or the control or timer behind a WithEvents property.</summary>
    Protected Function Member(ByVal Name As String) As Object
        Dim T As Type = Form.GetType()
        Dim Field As FieldInfo = T.GetField(Name, Any)
        If Field IsNot Nothing Then Return Field.GetValue(Form)
        Return T.GetProperty(Name, Any).GetValue(Form)
    End Function

    Protected Function Read(Of T)(ByVal Getter As Func(Of T)) As T
        Return CType(Form.Invoke(Getter), T)
    End Function

    Protected Function Text(ByVal Name As String) As String
        Return Read(Function() CType(Member(Name), Control).Text)
    End Function

    Protected Function Texts(ParamArray Names As String()) As String()
        Return Array.ConvertAll(Names, AddressOf Text)
    End Function

    Protected Function Enabled(ByVal Name As String) As Boolean
        Return Read(Function() CType(Member(Name), Control).Enabled)
    End Function

    ''' <summary>Present flag, delay and duration of the strobe of the camera behind a form field.</summary>
    Protected Function Strobe(ByVal Camera As String) As Integer()
        Dim Values As Integer()() = {New Integer(0) {}, New Integer(0) {}, New Integer(0) {}}
        Read(Function() CType(Member(Camera), IRCLR.FTIRClrInterface).FT_GetStrobe(Values(0), Values(1), Values(2)))
        Return Array.ConvertAll(Values, Function(V) V(0))
    End Function

    ''' <summary>
    ''' Waits for the next frame that DrawUtil writes for the control's window, after a click on
    ''' Button when one is given. The old frame goes in the same step on the form's thread as the
    ''' click, so no frame drawn before the click counts.
    ''' </summary>
    Protected Function NextFrame(ByVal Name As String, Optional ByVal Button As String = Nothing) As Frame
        Dim Files As String() = FrameFiles(Name)
        Assert.Empty(Run(Sub()
                             Array.ForEach(Files, AddressOf File.Delete)
                             If Button IsNot Nothing Then Press(Button)
                         End Sub))
        Wait(Function() File.Exists(Files(0)) OrElse File.Exists(Files(1)))
        Return New Frame(File.ReadAllBytes(If(File.Exists(Files(0)), Files(0), Files(1))))
    End Function

    ''' <summary>True when no frame reaches the control's window for half a second.</summary>
    Protected Function NoFrame(ByVal Name As String) As Boolean
        Dim Files As String() = FrameFiles(Name)
        Run(Sub() Array.ForEach(Files, AddressOf File.Delete))
        Thread.Sleep(500)
        Return Not File.Exists(Files(0)) AndAlso Not File.Exists(Files(1))
    End Function

    Private Function FrameFiles(ByVal Name As String) As String()
        Dim Handle As Long = Read(Function() CType(Member(Name), Control).Handle.ToInt64())
        Return {Path.Combine(Frames, Handle & ".pgm"), Path.Combine(Frames, Handle & ".ppm")}
    End Function

    Protected Shared Sub Wait(ByVal Condition As Func(Of Boolean))
        Dim EndTime As DateTime = DateTime.UtcNow.AddSeconds(20)
        While Not Condition()
            If DateTime.UtcNow > EndTime Then Throw New TimeoutException()
            Thread.Sleep(10)
        End While
    End Sub

    Private Shared Function FindForm(ByVal Match As Func(Of Form, Boolean)) As Form
        For Each F As Form In Application.OpenForms
            If Match(F) Then Return F
        Next
        Return Nothing
    End Function
End Class

''' <summary>A frame as DrawUtil wrote it: P5 (8 bits a pixel) or P6 (24 bits, R,G,B).</summary>
Public Class Frame
    Public ReadOnly Bits, Width, Height As Integer
    Public ReadOnly Pixels As Byte()

    Public Sub New(ByVal Data As Byte())
        Dim Head As String() = System.Text.Encoding.ASCII.GetString(Data, 0, 32).Split(New Char() {ControlChars.Lf, " "c}, 5)
        Bits = If(Head(0) = "P5", 8, 24)
        Width = Integer.Parse(Head(1))
        Height = Integer.Parse(Head(2))
        Pixels = New Byte(Width * Height * Bits \ 8 - 1) {}
        Array.Copy(Data, Data.Length - Pixels.Length, Pixels, 0, Pixels.Length)
    End Sub

    ''' <summary>Mean of one channel (0 red, 1 green, 2 blue) of a 24-bit frame, or of every byte.</summary>
    Public Function Mean(Optional ByVal Channel As Integer = -1) As Double
        Dim Stp As Integer = If(Channel < 0, 1, 3)
        Dim Sum As Double = 0
        For I As Integer = Math.Max(Channel, 0) To Pixels.Length - 1 Step Stp
            Sum += Pixels(I)
        Next
        Return Sum / (Pixels.Length \ Stp)
    End Function
End Class
