' Reads flight logs in GPX form into the shared MKGPX structure, picks unused names for log files,
' and handles the status timer, config menu and form-closing events. LoadGPXFile reads the whole
' text and parses it with XPath, cutting a truncated file back to its last complete point. It then
' hands each trkpt to ReadTrkpt, which uses GPXValue, GPXList and GPXNumber to fill a _TRKPT.
' LoadGPXFile also sets the shared flags CurrentGPXFile, BadGPXFile, corruptGPXLoaded, ProblemAt
' and isLoading. It calls ShowGPXData only after clearing isLoading, and refreshes the views only
' when at least one point was read.
Imports System.Xml.XPath
Imports System.IO
Imports System.Math
Imports System.Drawing.Printing
Imports WMPLib
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Values of one point's extensions element as ReadTrkpt fills them: array fields are Nothing
    ''' when the element is absent, numeric fields are 0 and string fields are "".
    ''' </summary>
    Public Structure EXTENSIONS
        Dim Altimeter As String()
        Dim Variometer As Single
        Dim Course As Integer
        Dim GroundSpeed As Integer
        Dim VerticalSpeed As Single
        Dim FlightTime As Long
        Dim Voltage As Double
        Dim Current As Double
        Dim Capacity As Integer
        Dim RCQuality As Integer
        Dim RCRSSI As Integer
        Dim Compass As Integer()
        Dim NickAngle As String
        Dim RollAngle As String
        Dim MagnetField As String
        Dim MagnetInclination As Integer()
        ''' <summary>
        ''' Filled through CShort, so a value outside the Short range throws, and LoadGPXFile drops
        ''' the whole point.
        ''' </summary>
        Dim MotorCurrent As Short()
        Dim BL_Temperature As Short()
        Dim AvailableMotorPower As Short
        Dim FC_I2C_ErrorCounter As String
        Dim AnalogInputs As String()
        Dim NCFlag As String
        Dim [Servo] As Short()
        Dim WP As String()
        Dim FCFlags2 As String()
        Dim ErrorCode As String
        Dim TargetBearing As String
        Dim TargetDistance As String
        Dim RCSticks As String()
        Dim GPSSticks As String()
    End Structure

    Public Structure _LOGDIR
        Dim dir As String
        Dim logfile As String()
    End Structure

    ''' <summary>
    ''' lat and lon keep the attribute text unparsed; ele and sat are 0 when their element is
    ''' missing; time is converted to local time.
    ''' </summary>
    Public Structure _TRKPT
        Dim lat As String
        Dim lon As String
        Dim ele As Double
        Dim time As DateTime
        Dim sat As Integer
        Dim ext As EXTENSIONS
    End Structure
    Public Structure _TRKSEG
        Dim trkpt() As _TRKPT
    End Structure
    Public Structure _GPX
        Dim creator As String
        Dim version As String
        ''' <summary>
        ''' LoadGPXFile fills only desc here.
        ''' </summary>
        Dim metatata As _METADATA
        Dim trk As _TRK
    End Structure
    Public Structure _METADATA
        Dim link As String
        Dim text As String
        Dim desc As String
    End Structure
    Public Structure _TRK
        Dim name As String
        Dim trkseg As _TRKSEG
    End Structure
    Public Structure garray
        Dim _garray() As String
    End Structure

    ''' <summary>
    ''' Returns only a file name, not a path; fpath is joined by plain concatenation, so it must end
    ''' with a separator. A 12-character name like GPS00041.GPX counts up from its number to the
    ''' first name not in fpath: with GPS00042.GPX present, the result is GPS00043.GPX. Any other
    ''' name gets _1, _2 and so on: flight.gpx with flight_1.gpx present gives flight_2.gpx.
    ''' </summary>
    Private Function GetNextFileName(ByVal fpath As String, ByVal filename As String) As String
        If filename.Length = 12 Then 'GPS00000.GPX
            ' The extension test is case-sensitive, so a lowercase .gpx name skips the numbered
            ' scheme and gets a _n suffix.
            If Path.GetExtension(filename) = ".GPX" Then
                If IsNumeric(filename.Replace("GPS", "").Replace(".GPX", "")) = True Then
                    Dim logNumber As Integer = CInt(filename.Replace("GPS", "").Replace(".GPX", ""))
                    ' The loop has no upper bound; past 99999 the format gives six digits.
                    While True
                        logNumber += 1
                        If File.Exists(fpath & "GPS" & Format(logNumber, "00000") & ".GPX") = False Then Return "GPS" & Format(logNumber, "00000") & ".GPX"
                    End While
                End If
            ElseIf Path.GetExtension(filename) = ".KML" Then
                If IsNumeric(filename.Replace("GPS", "").Replace(".KML", "")) = True Then
                    Dim logNumber As Integer = CInt(filename.Replace("GPS", "").Replace(".KML", ""))
                    While True
                        logNumber += 1
                        If File.Exists(fpath & "GPS" & Format(logNumber, "00000") & ".KML") = False Then Return "GPS" & Format(logNumber, "00000") & ".KML"
                    End While
                End If
            End If
        End If
        ' A 12-character name whose middle part is not numeric also ends up here.
        If Path.GetExtension(filename) = ".GPX" Then
            Dim copyNumber As Integer
            While True
                copyNumber += 1
                If File.Exists(fpath & Path.GetFileNameWithoutExtension(filename) & "_" & copyNumber & ".GPX") = False Then Return Path.GetFileNameWithoutExtension(filename) & "_" & copyNumber & ".GPX"
            End While
        Else
            Dim copyNumber As Integer
            While True
                copyNumber += 1
                If File.Exists(fpath & Path.GetFileNameWithoutExtension(filename) & "_" & copyNumber & Path.GetExtension(filename)) = False Then Return Path.GetFileNameWithoutExtension(filename) & "_" & copyNumber & Path.GetExtension(filename)
            End While
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads a flight log into MKGPX, one _TRKPT per trkpt, shows its statistics, redraws the open
    ''' views and sets the common time to the first point. A point that can't be read is left out
    ''' and its GPS time goes to ProblemAt; a log that breaks off keeps the points before the break.
    ''' </summary>
    Public Sub LoadGPXFile(ByVal file As String)
        ' Views may check isLoading while ClearAllViews and the parse run; it is cleared before
        ' ShowGPXData.
        isLoading = True
        ClearAllViews(False)
        GridView.firstselected = 0
        GridView.lastselected = 0
        TimerResetStatusText.Enabled = False
        tslblStatus.ForeColor = SystemColors.ControlText
        tslblStatus.Text = "Loading " & file
        CurrentGPXFile = file
        BadGPXFile = False
        corruptGPXLoaded = False
        ' The reset value is a one-element array holding "", not an empty array; it is replaced
        ' only when some point fails.
        ProblemAt = {""}
        ' A fresh MKGPX leaves trkpt Nothing, which is how the end of this method and the views
        ' detect a failed load.
        MKGPX = New _GPX
        Dim points As New List(Of _TRKPT)
        Dim problems As New List(Of String)
        Try
            ' The text is kept in memory so it can be trimmed and parsed again if the first parse
            ' fails.
            Dim text As String = IO.File.ReadAllText(file)
            Dim doc As XPathDocument
            Try
                doc = New XPathDocument(New StringReader(text))
            Catch ex As Xml.XmlException
                ' The logger lost power: the file ends inside a point. Everything up to the last
                ' complete point is read.
                If text.LastIndexOf("</trkpt>") < 0 Then Throw
                corruptGPXLoaded = True
                ' The 8 added characters keep the whole closing tag "</trkpt>". The appended tags
                ' close the segment, track and root. If this second parse also fails, the outer
                ' Catch marks the file bad.
                text = text.Substring(0, text.LastIndexOf("</trkpt>") + 8) & "</trkseg></trk></gpx>"
                doc = New XPathDocument(New StringReader(text))
            End Try
            ' local-name() matches the elements with or without a namespace. With no gpx root, gpx
            ' is Nothing, the next call throws and the file is marked bad.
            Dim gpx As XPathNavigator = doc.CreateNavigator.SelectSingleNode("*[local-name()='gpx']")
            MKGPX.creator = gpx.GetAttribute("creator", "")
            MKGPX.version = gpx.GetAttribute("version", "")
            MKGPX.metatata.desc = GPXValue(gpx, "*[local-name()='metadata']/*[local-name()='desc']")
            ' "//" picks up points from every segment and track, and all of them go into the one
            ' trkseg.
            For Each trkpt As XPathNavigator In gpx.Select("//*[local-name()='trkpt']")
                Try
                    points.Add(ReadTrkpt(trkpt))
                Catch ex As Exception
                    ' The failed point is listed by its time text, which is "" if the point has no
                    ' time.
                    problems.Add(GPXValue(trkpt, "time"))
                End Try
            Next
        Catch ex As Exception
            ' Points added before a failure are kept, so a file can be marked bad and still show
            ' points.
            BadGPXFile = True
        End Try
        If problems.Count > 0 Then ProblemAt = problems.ToArray
        If points.Count = 0 Then BadGPXFile = True Else MKGPX.trk.trkseg.trkpt = points.ToArray
        mkg = "Created by: " & MKGPX.creator & vbNewLine & "Firmware: " & MKGPX.metatata.desc & vbNewLine & "Latest supported firmware: " & LatestFirmwareSupp
        isLoading = False
        ShowGPXData()
        ' Stops before UpdateViews when no point was read, so the views stay cleared.
        If MKGPX.trk.trkseg.trkpt Is Nothing Then Exit Sub
        UpdateViews()
        SyncTime(Me) = 0
    End Sub

    ''' <summary>
    ''' Throws on any unreadable value (a missing extensions element, a bad time or a non-numeric
    ''' number), so the caller drops the whole point rather than keeping half of it.
    ''' </summary>
    Private Function ReadTrkpt(ByVal node As XPathNavigator) As _TRKPT
        Dim pt As New _TRKPT
        Dim ext As New EXTENSIONS
        pt.lat = node.GetAttribute("lat", "")
        pt.lon = node.GetAttribute("lon", "")
        pt.ele = GPXNumber(GPXValue(node, "ele"))
        ' An empty or malformed time throws here.
        pt.time = Xml.XmlConvert.ToDateTime(GPXValue(node, "time"), Xml.XmlDateTimeSerializationMode.Local)
        pt.sat = GPXNumber(GPXValue(node, "sat"))
        Dim e As XPathNavigator = node.SelectSingleNode("*[local-name()='extensions']")
        ' Only points with extensions come from the logger.
        If e Is Nothing Then Throw New FormatException("No extensions")
        ext.Altimeter = GPXList(e, "Altimeter")
        ext.Variometer = GPXNumber(GPXValue(e, "Variometer"))
        ' A fractional value is rounded when stored in the Integer field; the conversion rounds
        ' halves to even, so 2.5 becomes 2.
        ext.Course = GPXNumber(GPXValue(e, "Course"))
        ext.GroundSpeed = GPXNumber(GPXValue(e, "GroundSpeed"))
        ext.VerticalSpeed = GPXNumber(GPXValue(e, "VerticalSpeed"))
        ext.FlightTime = GPXNumber(GPXValue(e, "FlightTime"))
        ext.Voltage = GPXNumber(GPXValue(e, "Voltage"))
        ext.Current = GPXNumber(GPXValue(e, "Current"))
        ext.Capacity = GPXNumber(GPXValue(e, "Capacity"))
        ext.RCQuality = GPXNumber(GPXValue(e, "RCQuality"))
        ext.RCRSSI = GPXNumber(GPXValue(e, "RCRSSI"))
        ext.Compass = GPXList(e, "Compass", Function(v) CInt(GPXNumber(v)))
        ext.NickAngle = GPXValue(e, "NickAngle")
        ext.RollAngle = GPXValue(e, "RollAngle")
        ext.MagnetField = GPXValue(e, "MagnetField")
        ext.MagnetInclination = GPXList(e, "MagnetInclination", Function(v) CInt(GPXNumber(v)))
        ext.MotorCurrent = GPXList(e, "MotorCurrent", Function(v) CShort(GPXNumber(v)))
        ext.BL_Temperature = GPXList(e, "BL_Temperature", Function(v) CShort(GPXNumber(v)))
        ext.AvailableMotorPower = GPXNumber(GPXValue(e, "AvailableMotorPower"))
        ext.FC_I2C_ErrorCounter = GPXValue(e, "FC_I2C_ErrorCounter")
        ext.AnalogInputs = GPXList(e, "AnalogInputs")
        ext.NCFlag = GPXValue(e, "NCFlag")
        ext.Servo = GPXList(e, "Servo", Function(v) CShort(GPXNumber(v)))
        ext.WP = GPXList(e, "WP")
        ext.FCFlags2 = GPXList(e, "FCFlags2")
        ext.ErrorCode = GPXValue(e, "ErrorCode")
        ext.TargetBearing = GPXValue(e, "TargetBearing")
        ext.TargetDistance = GPXValue(e, "TargetDistance")
        ext.RCSticks = GPXList(e, "RCSticks")
        ext.GPSSticks = GPXList(e, "GPSSticks")
        pt.ext = ext
        Return pt
    End Function

    ''' <summary>
    ''' Text of the element found by xpath below node, "" when there is none. A bare name is an
    ''' element of that name.
    ''' </summary>
    Private Function GPXValue(ByVal node As XPathNavigator, ByVal xpath As String) As String
        ' A path already containing "*" is used as given; a bare name is wrapped so that "ele"
        ' becomes *[local-name()='ele'].
        If Not xpath.Contains("*") Then xpath = "*[local-name()='" & xpath & "']"
        Dim found As XPathNavigator = node.SelectSingleNode(xpath)
        If found Is Nothing Then Return ""
        ' Value joins the text of all descendants; surrounding whitespace is trimmed.
        Return found.Value.Trim
    End Function

    ''' <summary>
    ''' Comma-separated values of a multi-value element, Nothing when the point has none.
    ''' </summary>
    Private Function GPXList(ByVal node As XPathNavigator, ByVal name As String) As String()
        ' The presence check keeps a missing element (Nothing) apart from an empty one, which
        ' gives a one-element array holding "". "12,13,,4" splits into four items, the third being
        ' "".
        If node.SelectSingleNode("*[local-name()='" & name & "']") Is Nothing Then Return Nothing
        Return GPXValue(node, name).Split(",")
    End Function

    ''' <summary>
    ''' The values of a multi-value element converted one by one, Nothing when the point has none.
    ''' </summary>
    Private Function GPXList(Of T)(ByVal node As XPathNavigator, ByVal name As String, ByVal convert As Converter(Of String, T)) As T()
        Dim values() As String = GPXList(node, name)
        If values Is Nothing Then Return Nothing
        ' Each piece goes through the converter, so an empty piece becomes 0 and a non-numeric one
        ' throws.
        Return Array.ConvertAll(values, convert)
    End Function

    ''' <summary>
    ''' Numbers in the log always use "." as decimal point; an empty value is 0 and anything else
    ''' that is not a number throws.
    ''' </summary>
    Private Function GPXNumber(ByVal value As String) As Double
        If value = "" Then Return 0
        ' The invariant culture makes "3.5" read as 3.5 even when the system's decimal separator
        ' is a comma.
        Return Double.Parse(value, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Puts the status bar back to the current file name and hides the progress bar after a timed
    ''' message.
    ''' </summary>
    Private Sub TimerResetStatusText_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerResetStatusText.Tick
        TimerResetStatusText.Enabled = False
        tsPb.Visible = False
        ' A non-empty cmdline gets the "(External file)" prefix.
        If cmdline = "" Then
            tslblStatus.Text = CurrentGPXFile
        Else
            tslblStatus.Text = "(External file) " & CurrentGPXFile
        End If
    End Sub

    Private Sub ImportConfigToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportConfigToolStripMenuItem.Click
        ' The first time, the dialog opens at MK_GPXTool.ini in the program folder.
        If ImportSettingsFileDialog.FileName = "" Then ImportSettingsFileDialog.FileName = Application.StartupPath & "\MK_GPXTool.ini"
        Select Case ImportSettingsFileDialog.ShowDialog(Me)
            Case Windows.Forms.DialogResult.OK
                LoadConfig(0, ImportSettingsFileDialog.FileName)
        End Select
    End Sub

    Private Sub tsddbConfig_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsddbConfig.DropDownItemClicked
        ' Clicking the config that is already active does nothing.
        If CurrentSetting = e.ClickedItem.Tag Then Exit Sub
        For Each objItem As Object In tsddbConfig.DropDownItems
            If objItem.Tag = e.ClickedItem.Tag Then
                objItem.Checked = True
            Else
                objItem.Checked = False
            End If
        Next
        ClearAllViews(True)
        ' Tag + 1 is worked out before the concatenation, so tag 0 shows as "Config 1".
        tsddbConfig.Text = "Config " & e.ClickedItem.Tag + 1
        ' CurrentSetting still holds the old tag here, so the old settings are saved to their own
        ' slot before the new ones load; only then is CurrentSetting updated.
        SaveConfig(CurrentSetting)
        LoadConfig(e.ClickedItem.Tag, "")
        CurrentSetting = e.ClickedItem.Tag
    End Sub

    Private Sub Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stops the timers of the on-screen display and the player before this form closes.
        VirtualOSD.Timer1.Enabled = False
        Player.TimerPlayer.Enabled = False
    End Sub
End Class
