Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

' The forms share one screen, the working folder and My.Settings, so the tests run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the main window as a user does: under Mono the open-file dialog and the message boxes
''' are forms of their own, answered here from a timer on the window's thread.
''' </summary>
Friend Module Ui

    ''' <summary>Shows the main window as the program's start creates it, with known cutting settings.</summary>
    Function Open(Optional half As Boolean = False) As Project1.frmMain
        Dim f = Project1.My.MyProject.Forms.frmMain
        f.Show()
        f.txtZmove.Text = "200"
        f.txtZmill.Text = "60"
        f.txtZav.Text = "3"
        f.txtZfm.Text = "0"
        f.txtZto.Text = "1"
        f.txtUnit.Text = "1"
        f.txtXYmove.Text = "150"
        f.txtXYmill.Text = "140"
        f.txtXYmillR.Text = "130"
        f.chkhalf.Checked = half
        Return f
    End Function

    ''' <summary>
    ''' Clicks the button; opens file in the dialog it shows, or cancels the dialog when file is
    ''' Nothing, and closes each message box. Returns the messages in the order shown.
    ''' </summary>
    Function Click(b As Button, Optional file As String = Nothing) As List(Of String)
        Dim said As New List(Of String)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick,
            Sub()
                For Each o As Form In Application.OpenForms
                    If o.GetType().Name = "MessageBoxForm" Then
                        said.Add(o.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(o))
                        o.Close()
                        Exit For
                    ElseIf o.GetType().Name = "DialogForm" Then
                        If file IsNot Nothing Then
                            o.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                        End If
                        o.Controls.OfType(Of Button)().First(Function(c) c.Text = If(file Is Nothing, "Cancel", "Open")).PerformClick()
                        Exit For
                    End If
                Next
            End Sub
        t.Start()
        b.PerformClick()
        t.Dispose()
        Return said
    End Function

    ''' <summary>A new folder holding the given files: a name, then its lines joined by "|".</summary>
    Function Folder(ParamArray files() As String) As String
        Dim d = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(d)
        For k = 0 To files.Length - 1 Step 2
            File.WriteAllText(Path.Combine(d, files(k)), files(k + 1).Replace("|", vbCrLf) & vbCrLf)
        Next
        Return d
    End Function
End Module
