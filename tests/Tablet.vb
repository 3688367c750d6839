Imports System.Reflection
Imports L1011FlightTablet_v1_1

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One test's simulator folder, app folder and Form1, laid out as the program finds them at start.
''' </summary>
Public Class Tablet
    Implements IDisposable

    ''' <summary>
    ''' SetGlobal and GetGlobal reach the shared fields of Module1 through this assembly.
    ''' </summary>
    Public Shared ReadOnly Program As Assembly = GetType(Form1).Assembly
    ''' <summary>
    ''' A new GUID gives each Tablet its own folder tree, which Dispose deletes in full.
    ''' </summary>
    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "tablet-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The trailing slash is part of the value written to the registry as AppPath.
    ''' </summary>
    Public ReadOnly Sim As String = Root & "/sim/"
    Public ReadOnly Aircraft As String = Root & "/sim/SimObjects/Airplanes/CS_L-1011"
    Public ReadOnly App As String = Root & "/app"
    Public Form As Form1

    Public Sub New()
        Directory.CreateDirectory(Aircraft)
        ' The kneeboard section is written with empty checklist and reference keys.
        File.WriteAllText(Aircraft & "/Aircraft.cfg", "[kneeboard]" & vbCrLf & "kb_checklists=" & vbCrLf & "kb_reference=" & vbCrLf)
        ' Every Tablet overwrites this same HKCU value, and the globals in Module1 are shared too,
        ' so the assembly attribute makes the tests run one at a time.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Microsoft Games\Flight Simulator\10.0").SetValue("AppPath", Sim)
    End Sub

    ''' <summary>Creates Form1 on this app folder; shown, it runs Form1_Load as a start of the program does.</summary>
    Public Function Start(Optional show As Boolean = True) As Form1
        ' A second Start disposes the earlier form first, so only one form is ever held.
        If Form IsNot Nothing Then Form.Dispose()
        ' Appfolder is set before the new form is created, so it is already in place when the form
        ' starts.
        SetGlobal("Appfolder", App)
        Form = New Form1()
        If show Then Form.Show()
        Return Form
    End Function

    Public Shared Sub SetGlobal(name As String, value As Object)
        ' GetField returns Nothing for an unknown name, so a misspelt name throws
        ' NullReferenceException; a value of the wrong type makes SetValue throw.
        Program.GetType("L1011FlightTablet_v1_1.Module1").GetField(name).SetValue(Nothing, value)
    End Sub

    Public Shared Function GetGlobal(name As String) As Object
        Return Program.GetType("L1011FlightTablet_v1_1.Module1").GetField(name).GetValue(Nothing)
    End Function

    Public Property Field(name As String) As Object
        Get
            ' With these flags only private or friend instance fields are found, and public ones
            ' are not.
            Return GetType(Form1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Form)
        End Get
        Set(value As Object)
            GetType(Form1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Form, value)
        End Set
    End Property

    Public Function Control(name As String) As Control
        ' Controls are read as non-public instance properties, not fields, and are cast to
        ' Control.
        Return CType(GetType(Form1).GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Form), Control)
    End Function

    ''' <summary>Writes a plan in the simulator's layout; each point is "IDENT|latitude|longitude".</summary>
    Public Function Plan(name As String, level As Integer, ParamArray points() As String) As String
        ' The first point is the departure and the last the destination, and an empty list makes
        ' points(0) throw.
        Dim first() As String = points(0).Split("|"c), last() As String = points(points.Length - 1).Split("|"c)
        Dim text As New System.Text.StringBuilder()
        text.AppendLine("<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf & "<SimBase.Document Type=""AceXML"" version=""1,0"">" & vbCrLf & "    <FlightPlan.FlightPlan>")
        text.AppendLine("        <FPType>IFR</FPType>" & vbCrLf & "        <CruisingAlt>" & level & "</CruisingAlt>")
        ' The altitudes, gate and airport names are fixed whatever points are given.
        text.AppendLine("        <DepartureID>" & first(0) & "</DepartureID>" & vbCrLf & "        <DepartureLLA>" & first(1) & "," & first(2) & ",+000622.00</DepartureLLA>")
        text.AppendLine("        <DestinationID>" & last(0) & "</DestinationID>" & vbCrLf & "        <DestinationLLA>" & last(1) & "," & last(2) & ",+000078.00</DestinationLLA>")
        text.AppendLine("        <DeparturePosition>GATE 12</DeparturePosition>" & vbCrLf & "        <DepartureName>Sheremetyevo</DepartureName>" & vbCrLf & "        <DestinationName>Pulkovo</DestinationName>")
        ' Every point, the first and last included, is also written as an Intersection waypoint.
        For Each point As String In points
            Dim parts() As String = point.Split("|"c)
            text.AppendLine("        <ATCWaypoint id=""" & parts(0) & """>" & vbCrLf & "            <ATCWaypointType>Intersection</ATCWaypointType>")
            text.AppendLine("            <WorldPosition>" & parts(1) & "," & parts(2) & ",+000000.00</WorldPosition>")
            text.AppendLine("            <ICAO>" & vbCrLf & "                <ICAOIdent>" & parts(0) & "</ICAOIdent>" & vbCrLf & "            </ICAO>" & vbCrLf & "        </ATCWaypoint>")
        Next
        text.AppendLine("    </FlightPlan.FlightPlan>" & vbCrLf & "</SimBase.Document>")
        ' A plan with the same name is overwritten, and the full path is returned for Brief.
        Directory.CreateDirectory(Root & "/plans")
        File.WriteAllText(Root & "/plans/" & name, text.ToString())
        Return Root & "/plans/" & name
    End Function

    ''' <summary>Opens the plan as the Flight Plan button does once its dialog is closed; returns the briefing page.</summary>
    Public Function Brief(planPath As String) As String
        Field("PLN") = planPath
        Form.Создаем_Html()
        ' The briefing is read back from the aircraft folder using code page 1251.
        Return File.ReadAllText(Aircraft & "/l1011_check.htm", System.Text.Encoding.GetEncoding(1251))
    End Function

    ''' <summary>
    ''' Whether anything is drawn in an area of a picture that the program saved (under a name with a backslash);
    ''' a negative top counts from the bottom of the picture, a negative height up to that many rows above it.
    ''' </summary>
    Public Shared Function Drawn(picture As String, area As Rectangle) As Boolean
        Using bitmap As New Bitmap(picture)
            ' In a picture 100 rows high, Y = -20 becomes 80, and Height = -5 becomes -5 + 100 -
            ' 80 = 15, so rows 80 to 94 are scanned.
            If area.Y < 0 Then area.Y += bitmap.Height
            If area.Height < 0 Then area.Height += bitmap.Height - area.Y
            For y As Integer = area.Top To area.Bottom - 1
                For x As Integer = area.Left To area.Right - 1
                    ' Any pixel with nonzero alpha counts as drawn, and an area reaching outside
                    ' the bitmap makes GetPixel throw.
                    If bitmap.GetPixel(x, y).A <> 0 Then Return True
                Next
            Next
        End Using
        ' An area of zero width or height is never scanned and gives False.
        Return False
    End Function

    ''' <summary>
    ''' These constants use the "IDENT|latitude|longitude" form that Plan reads, with a double quote
    ''' marking the seconds.
    ''' </summary>
    Public Const UUEE As String = "UUEE|N55° 58' 21.36""|E37° 24' 52.56"""
    Public Const TEPVI As String = "TEPVI|N57° 12' 0.00""|E34° 54' 0.00"""
    Public Const OKLUN As String = "OKLUN|N58° 48' 0.00""|E31° 42' 0.00"""
    Public Const ULLI As String = "ULLI|N59° 48' 1.08""|E30° 15' 45.00"""

    Public Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing Then Form.Dispose()
        Try
            ' The whole tree is removed recursively; an IOException such as a locked file leaves
            ' it in place, while other exceptions still propagate.
            Directory.Delete(Root, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
