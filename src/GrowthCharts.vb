' Draws a patient's visit measurements as colored markers on one of four embedded growth-chart
' images, chosen by sex and by BMI-for-age or stature-for-age. Callers set the patient properties,
' add visits with AddVisitData (which converts metric input to inches and pounds and fills in a
' missing BMI), then ask developerChart or DisplayImage for a bitmap. CreateChart copies the
' chosen image and stamps a header on it. For each stored visit it turns age in months into an x
' pixel, and BMI, weight or height into a y pixel, through piecewise-linear mapping functions
' fitted to each image. The unit setting must be in place before visits are added, because
' conversion happens only at that moment.
Option Strict On
Option Explicit On 
Imports System.IO

Public Class GrowthCharts

    ''' <summary>
    ''' Numbering starts at 1, so the default 0 of an unset field means no choice was made. Validate
    ''' returns -1 in that case, and GetImage and CreateChart match only these two values.
    ''' </summary>
    Enum Sex
        Male = 1
        Female = 2
    End Enum

    ''' <summary>
    ''' Also numbered from 1, so 0 marks unset (Validate code -2). Only Metric changes behavior:
    ''' AddVisitData converts from it, and any other value leaves input as inches and pounds.
    ''' </summary>
    Enum Units
        English = 1
        Metric = 2
    End Enum

    ''' <summary>
    ''' Its only member is 3. Validate checks only that TypeOfPatient is not 0 (code -3), and
    ''' nothing else in the class reads the value.
    ''' </summary>
    Enum PatientType
        Adolescent = 3
    End Enum

    ''' <summary>
    ''' 0 means unset (Validate code -4). The value picks both the image in GetImage and the header
    ''' position and mapping functions in CreateChart.
    ''' </summary>
    Enum TypeofGraph
        StatureForAge = 1
        BMIForAge = 2
    End Enum

    Enum birthdate
        wehaveadate = 1
        wehaveNOdate = 2
    End Enum

    ''' <summary>
    ''' These four fields hold their enum's default 0 until the matching property is set, and that
    ''' is exactly what Validate tests for.
    ''' </summary>
    Private currentPatientSex As Sex
    Private currentUnitOfMeasure As Units
    Private currentPatientType As PatientType
    Private currentGraphType As TypeofGraph
    ''' <summary>
    ''' Left at its default, this equals Nothing, which Validate reports as -5. AgeMonths measures
    ''' every visit from this date, so it must be set before a chart is drawn and before Validate's
    ''' age check means anything.
    ''' </summary>
    Private dateOfBirth As DateTime

    'Structure to hold the data for each visit
    Private Structure PatientData
        Dim VisitDate As DateTime
        ''' <summary>
        ''' Either the caller's value or, when the caller passes 0, the value AddVisitData computes
        ''' from inches and pounds. The BMI mappings read it on a 10 to 37 scale.
        ''' </summary>
        Dim BodyMassIndex As Double
        ''' <summary>
        ''' In inches once AddVisitData has run, whatever UnitsOfMeasure was at input time. The
        ''' stature height mappings read it on a 30 to 76 inch scale.
        ''' </summary>
        Dim Height As Double
        ''' <summary>
        ''' In pounds once AddVisitData has run. The stature weight mappings read it on a 10 to 240
        ''' pound scale.
        ''' </summary>
        Dim Weight As Double
    End Structure

    ''' <summary>
    ''' Holds boxed PatientData values in the order they were added. Nothing sorts or removes them,
    ''' so duplicate and out-of-order dates are each plotted. Validate uses the count for -6 and
    ''' scans each entry for an age over 240 months.
    ''' </summary>
    Private visitRecords As New ArrayList


    ''' <summary>
    ''' The patient name is read each time CreateChart builds its header, with "Patient Name: " in
    ''' front of it, so a change shows up in the next chart drawn.
    ''' </summary>
    Private currentPatientName, currentOfficeTitle As String


    ''' <summary>
    ''' Field initializers run as part of each New, so every instance reads and decodes all four
    ''' images up front, whichever one it will use. A resource name that matches nothing makes
    ''' GetManifestResourceStream return Nothing and the Bitmap constructor throw, so construction
    ''' fails. These bitmaps are shared by every chart an instance draws, and CreateChart draws only
    ''' on a clone of one.
    ''' </summary>
    Private maleBMI As Bitmap = getBitmap("melralin.solutions.GrowthCharts.chartBMIboys2to20.bmp")
    Private femaleBMI As Bitmap = getBitmap("melralin.solutions.GrowthCharts.chartBMIgirls2to20.jpg")
    Private maleStature As Bitmap = getBitmap("melralin.solutions.GrowthCharts.chartStatureBoys.jpg")
    Private femaleStature As Bitmap = getBitmap("melralin.solutions.GrowthCharts.chartStatureGirls.jpg")

    'Declare my class contstructor
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Plain storage with no checks; the value plays no part in validation.
    ''' </summary>
    Public Property OfficeTitle() As String
        Get
            Return currentOfficeTitle
        End Get
        Set(ByVal Value As String)
            currentOfficeTitle = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; CreateChart reads it only when it writes the header.
    ''' </summary>
    Public Property PatientName() As String
        Get
            Return currentPatientName
        End Get
        Set(ByVal Value As String)
            currentPatientName = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given with no range check. A value other than Male or Female passes Validate yet
    ''' matches no branch in GetImage or CreateChart.
    ''' </summary>
    Public Property PatientSex() As Sex
        Get
            Return currentPatientSex
        End Get
        Set(ByVal Value As Sex)
            currentPatientSex = Value
        End Set
    End Property

    ''' <summary>
    ''' AddVisitData reads this at the moment each visit is added, so it has to be set first.
    ''' Changing it later does not convert visits already stored.
    ''' </summary>
    Public Property UnitsOfMeasure() As Units
        Get
            Return currentUnitOfMeasure
        End Get
        Set(ByVal Value As Units)
            currentUnitOfMeasure = Value
        End Set
    End Property

    Public Property TypeOfPatient() As PatientType
        Get
            Return currentPatientType
        End Get
        Set(ByVal Value As PatientType)
            currentPatientType = Value
        End Set
    End Property

    ''' <summary>
    ''' Can be changed between renders without adding the visits again; the stored visits are
    ''' plotted on whichever chart it selects next.
    ''' </summary>
    Public Property GraphChoice() As TypeofGraph
        Get
            Return currentGraphType
        End Get
        Set(ByVal Value As TypeofGraph)
            currentGraphType = Value
        End Set
    End Property

    ''' <summary>
    ''' No range check is made. A birth date after a visit gives that visit a zero or negative age,
    ''' every age below 24 months falls outside the x mappings, which return 0, and so that visit
    ''' draws no marker.
    ''' </summary>
    Public Property PatientBirthDate() As DateTime
        Get
            Return dateOfBirth
        End Get
        Set(ByVal Value As DateTime)
            dateOfBirth = Value
        End Set
    End Property

    ''' <summary>
    ''' The checks run in a fixed order and the first failure wins, so the result names one problem
    ''' at a time: -1 sex, -2 units, -3 patient type, -4 graph type, -5 birth date, -7 a visit over
    ''' 240 months, -6 no visits. When every check passes no branch assigns the result, so the
    ''' function returns Integer's default 0, which developerChart treats as success.
    ''' </summary>
    Public Function Validate() As Integer
        If currentPatientSex = 0 Then
            Validate = -1
        ElseIf currentUnitOfMeasure = 0 Then
            Validate = -2
        ElseIf currentPatientType = 0 Then
            Validate = -3
        ElseIf currentGraphType = 0 Then
            Validate = -4
        ElseIf dateOfBirth = Nothing Then
            Validate = -5
        ElseIf visitRecords.Cast(Of PatientData).Any(Function(v) AgeMonths(v.VisitDate) > 240) Then
            Validate = -7
        ElseIf visitRecords.Count = 0 Then
            ' Reached only when nothing else failed and no visit has been added.
            Validate = -6
        Else
        End If
    End Function


    ''' <summary>
    ''' Returns Integer but never assigns a result, so callers always get 0. Passing bmi 0 asks for
    ''' BMI to be computed from height and weight after unit conversion. Any nonzero bmi is kept as
    ''' given, even if it disagrees with the height and weight.
    ''' </summary>
    Public Function AddVisitData(ByVal visitdate As DateTime, ByVal bmi As Double, ByVal height As Double, ByVal weight As Double) As Integer
        Dim aVisit As PatientData
        ' Metric visits are kept in inches and pounds, the units of the BMI formula and the charts.
        If currentUnitOfMeasure = Units.Metric Then
            ' Example in Metric: 170 cm / 2.54 = 66.93 inches, and 60 kg / 0.45359237 = 132.28
            ' pounds.
            height = height / 2.54
            weight = weight / 0.45359237
        End If
        aVisit.VisitDate = visitdate
        aVisit.BodyMassIndex = bmi
        aVisit.Height = height
        aVisit.Weight = weight
        ' BMI here is 703 times pounds over inches squared. Example: 132.28 lb and 66.93 in give
        ' 703 * 132.28 / 4479.6 = 20.76. With height 0 and a positive weight the Double division
        ' gives infinity, which no BMI mapping branch matches, so that visit gets no BMI marker.
        If (aVisit.BodyMassIndex = 0) Then
            aVisit.BodyMassIndex = 703 * weight / (height * height)
        End If
        ' The structure is boxed as it goes into the ArrayList, so later changes to the local
        ' aVisit would not reach the stored entry.
        visitRecords.Add(aVisit)
    End Function

    ''' <summary>
    ''' Counts the whole months of age at a visit date, measured from dateOfBirth. DateDiff with "m"
    ''' counts calendar-month boundaries crossed, so a month is taken back when the birth day of the
    ''' month is later than the visit day, because that last month is not yet complete.
    ''' </summary>
    Private Function AgeMonths(ByVal visitdate As DateTime) As Integer
        Dim aVisit As PatientData
        aVisit.VisitDate = visitdate
        Dim age As Double = 0
        ' Example: born on day 31 of a month, visit on day 15 of the month 26 calendar months
        ' later. DateDiff gives 26, and since 31 > 15 the age becomes 25.
        age = DateDiff("m", dateOfBirth, visitdate)
        If DatePart("d", dateOfBirth) > DatePart("d", visitdate) Then age -= 1 ' adust for month
        ' A visit in the birth month but before the birth day gives DateDiff 0, then -1 after the
        ' day adjustment; this line brings it back to 0. Visits in earlier months still end up
        ' negative.
        If age < 0 Then age += 1
        Return CInt(age)
    End Function

    ''' <summary>
    ''' Reads one named manifest resource from the calling assembly and returns a Bitmap that no
    ''' longer depends on the stream it came from.
    ''' </summary>
    Private Function getBitmap(ByVal strName As String) As Bitmap
        Dim s As Stream
        Dim assy As System.Reflection.Assembly = System.Reflection.Assembly.GetCallingAssembly
        ' The name must match the manifest resource name exactly, including case and extension. A
        ' mismatch gives Nothing here.
        s = assy.GetManifestResourceStream(strName)
        ' A Bitmap read from a stream needs that stream while it lives, so keep a copy instead,
        ' at the file's resolution when it gives one, so the header text keeps its size.
        Using loaded As New Bitmap(s)
            ' The copy keeps the loaded image's pixel size, so the fixed pixel coordinates in the
            ' mapping functions still line up with it.
            getBitmap = New Bitmap(loaded)
            If loaded.HorizontalResolution > 0 Then getBitmap.SetResolution(loaded.HorizontalResolution, loaded.VerticalResolution)
        End Using
        ' Runs after the Using block has disposed the loaded bitmap, so by now only the
        ' independent copy remains.
        s.Close()
    End Function

    ''' <summary>
    ''' Returns the cached field bitmap itself, not a copy, so callers must not draw on it;
    ''' CreateChart clones it first. With sex or graph type unset or out of range, no Return runs
    ''' and the result is Nothing.
    ''' </summary>
    Private Function GetImage() As Bitmap

        If currentPatientSex = Sex.Male Then
            Select Case currentGraphType
                Case TypeofGraph.BMIForAge
                    Return maleBMI
                Case TypeofGraph.StatureForAge
                    Return maleStature
            End Select

        ElseIf currentPatientSex = Sex.Female Then
            Select Case currentGraphType
                Case TypeofGraph.BMIForAge
                    Return femaleBMI
                Case TypeofGraph.StatureForAge
                    Return femaleStature
            End Select
        End If
    End Function


    ''' <summary>
    ''' Maps age in whole months to an x pixel on the boys' BMI image. Anchors sit at each whole
    ''' year, from 24 months at pixel 179 to 252 months at 1046, 45 or 46 pixels apart, and months
    ''' in between are placed linearly. Because / is floating division in VB, the fraction survives
    ''' until CInt rounds. Example: 30 months gives 6/12*46 + 179 = 202. Ages under 24 match no
    ''' branch and return 0, which CreateChart treats as off-chart.
    ''' </summary>
    Private Function CalculateBoysBMIXpixel(ByVal age As Integer) As Integer
        If age = 24 Then
            Return 179
        ElseIf age > 24 And age < 36 Then
            Return CInt(((age - 24) / 12 * 46) + 179)
        ElseIf age = 36 Then
            Return 225
        ElseIf age > 36 And age < 48 Then
            Return CInt(((age - 36) / 12 * 45) + 225)
        ElseIf age = 48 Then
            Return 270
        ElseIf age > 48 And age < 60 Then
            Return CInt(((age - 48) / 12 * 46) + 270)
        ElseIf age = 60 Then
            Return 316
        ElseIf age > 60 And age < 72 Then
            Return CInt(((age - 60) / 12 * 46) + 316)
        ElseIf age = 72 Then
            Return 362
        ElseIf age > 72 And age < 84 Then
            Return CInt(((age - 72) / 12 * 45) + 362)
        ElseIf age = 84 Then
            Return CInt(407)
        ElseIf age > 84 And age < 96 Then
            Return CInt(((age - 84) / 12 * 46) + 407)
        ElseIf age = 96 Then
            Return 453
        ElseIf age > 96 And age < 108 Then
            Return CInt((age - 96) / 12 * 46 + 453)
        ElseIf age = 108 Then
            Return 499
        ElseIf age > 108 And age < 120 Then
            Return CInt(((age - 108) / 12 * 45) + 499)
        ElseIf age = 120 Then
            Return 544
        ElseIf age > 120 And age < 132 Then
            Return CInt(((age - 120) / 12 * 46) + 544)
        ElseIf age = 132 Then
            Return 590
        ElseIf age > 132 And age < 144 Then
            Return CInt(((age - 132) / 12 * 45) + 590)
        ElseIf age = 144 Then
            Return CInt(635)
        ElseIf age > 144 And age < 156 Then
            Return CInt(((age - 144) / 12 * 46) + 635)
        ElseIf age = 156 Then
            Return CInt(681)
        ElseIf age > 156 And age < 168 Then
            Return CInt(((age - 156) / 12 * 45) + 681)
        ElseIf age = 168 Then
            Return CInt(726)
        ElseIf age > 168 And age < 180 Then
            Return CInt(((age - 168) / 12 * 46) + 726)
        ElseIf age = 180 Then
            Return CInt(772)
        ElseIf age > 180 And age < 192 Then
            Return CInt(((age - 180) / 12 * 46) + 772)
        ElseIf age = 192 Then
            Return CInt(818)
        ElseIf age > 192 And age < 204 Then
            Return CInt(((age - 192) / 12 * 46) + 818)
        ElseIf age = 204 Then
            Return CInt(864)
        ElseIf age > 204 And age < 216 Then
            Return CInt(((age - 204) / 12 * 45) + 864)
        ElseIf age = 216 Then
            Return CInt(909)
        ElseIf age > 216 And age < 228 Then
            Return CInt(((age - 216) / 12 * 45) + 909)
        ElseIf age = 228 Then
            Return CInt(954)
        ElseIf age > 228 And age < 240 Then
            Return CInt(((age - 228) / 12 * 46) + 954)
        ElseIf age = 240 Then
            Return CInt(1000)
        ElseIf age > 240 And age < 252 Then
            ' Goes one year past 240 months, although Validate rejects ages over 240. DisplayImage
            ' does not validate, so this range is still reached through it.
            Return CInt(((age - 240) / 12 * 46) + 1000)
        ElseIf age = 252 Then
            Return CInt(1046)
        ElseIf age > 252 Then
            ' -7 is not a pixel. CreateChart's positive check leaves such a visit undrawn.
            Return -7
        End If

    End Function

    ''' <summary>
    ''' Maps BMI to a y pixel on the boys' BMI image. Higher BMI sits higher, so y falls as BMI
    ''' rises: anchors at each whole BMI run from 37 at pixel 180 down to 10 at 1382, 44 or 45
    ''' pixels apart, and values in between are placed linearly from the upper anchor. BMI above 37,
    ''' below 10, or NaN matches no branch and returns 0, so no marker is drawn. Example: 17.5 gives
    ''' (18 - 17.5) * 45 + 1026 = 1048.5, which CInt rounds to 1048 because ties go to the even
    ''' number.
    ''' </summary>
    Private Function CalculateBoysBMIYpixel(ByVal bmi As Double) As Double

        If bmi = 37 Then
            Return 180
        ElseIf bmi < 37 And bmi > 36 Then
            Return CInt(((37 - bmi) * 45) + 180)
        ElseIf bmi = 36 Then
            Return CInt(225)
        ElseIf bmi < 36 And bmi > 35 Then
            Return CInt(((36 - bmi) * 44) + 225)
        ElseIf bmi = 35 Then
            Return CInt(269)
        ElseIf bmi < 35 And bmi > 34 Then
            Return CInt(((35 - bmi) * 45) + 269)
        ElseIf bmi = 34 Then
            Return CInt(314)
        ElseIf bmi < 34 And bmi > 33 Then
            Return CInt(((34 - bmi) * 44) + 314)
        ElseIf bmi = 33 Then
            Return CInt(358)
        ElseIf bmi < 33 And bmi > 32 Then
            Return CInt(((33 - bmi) * 45) + 358)
        ElseIf bmi = 32 Then
            Return CInt(403)
        ElseIf bmi < 32 And bmi > 31 Then
            Return CInt(((32 - bmi) * 44) + 403)
        ElseIf bmi = 31 Then
            Return CInt(447)
        ElseIf bmi < 31 And bmi > 30 Then
            Return CInt(((31 - bmi) * 45) + 447)
        ElseIf bmi = 30 Then
            Return CInt(492)
        ElseIf bmi < 30 And bmi > 29 Then
            Return CInt(((30 - bmi) * 44) + 492)
        ElseIf bmi = 29 Then
            Return CInt(536)
        ElseIf bmi < 29 And bmi > 28 Then
            Return CInt(((29 - bmi) * 44) + 536)
        ElseIf bmi = 28 Then
            Return CInt(580)
        ElseIf bmi < 28 And bmi > 27 Then
            Return CInt(((28 - bmi) * 45) + 580)
        ElseIf bmi = 27 Then
            Return CInt(625)
        ElseIf bmi < 27 And bmi > 26 Then
            Return CInt(((27 - bmi) * 45) + 625)
        ElseIf bmi = 26 Then
            Return CInt(670)
        ElseIf bmi < 26 And bmi > 25 Then
            Return CInt(((26 - bmi) * 44) + 670)
        ElseIf bmi = 25 Then
            Return CInt(714)
        ElseIf bmi < 25 And bmi > 24 Then
            Return CInt(((25 - bmi) * 45) + 714)
        ElseIf bmi = 24 Then
            Return CInt(759)
        ElseIf bmi < 24 And bmi > 23 Then
            Return CInt(((24 - bmi) * 45) + 759)
        ElseIf bmi = 23 Then
            Return CInt(804)
        ElseIf bmi < 23 And bmi > 22 Then
            Return CInt(((23 - bmi) * 44) + 804)
        ElseIf bmi = 22 Then
            Return CInt(848)
        ElseIf bmi < 22 And bmi > 21 Then
            Return CInt(((22 - bmi) * 45) + 848)
        ElseIf bmi = 21 Then
            Return CInt(893)
        ElseIf bmi < 21 And bmi > 20 Then
            ' Unlike its neighbors, this branch returns the unrounded Double; CreateChart rounds
            ' it when it forms the marker bounds. Example: BMI 20.76 gives (21 - 20.76) * 44 + 893
            ' = 903.56, drawn centered at 904.
            Return ((21 - bmi) * 44) + 893
        ElseIf bmi = 20 Then
            Return CInt(937)
        ElseIf bmi < 20 And bmi > 19 Then
            Return CInt(((20 - bmi) * 45) + 937)
        ElseIf bmi = 19 Then
            Return CInt(982)
        ElseIf bmi < 19 And bmi > 18 Then
            Return CInt(((19 - bmi) * 44) + 982)
        ElseIf bmi = 18 Then
            Return CInt(1026)
        ElseIf bmi < 18 And bmi > 17 Then
            Return CInt(((18 - bmi) * 45) + 1026)
        ElseIf bmi = 17 Then
            Return CInt(1071)
        ElseIf bmi < 17 And bmi > 16 Then
            Return CInt(((17 - bmi) * 44) + 1071)
        ElseIf bmi = 16 Then
            Return CInt(1115)
        ElseIf bmi < 16 And bmi > 15 Then
            Return CInt(((16 - bmi) * 45) + 1115)
        ElseIf bmi = 15 Then
            Return CInt(1160)
        ElseIf bmi < 15 And bmi > 14 Then
            Return CInt(((15 - bmi) * 44) + 1160)
        ElseIf bmi = 14 Then
            Return CInt(1204)
        ElseIf bmi < 14 And bmi > 13 Then
            Return CInt(((14 - bmi) * 45) + 1204)
        ElseIf bmi = 13 Then
            Return CInt(1249)
        ElseIf bmi < 13 And bmi > 12 Then
            Return CInt(((13 - bmi) * 44) + 1249)
        ElseIf bmi = 12 Then
            Return CInt(1293)
        ElseIf bmi < 12 And bmi > 11 Then
            Return CInt(((12 - bmi) * 45) + 1293)
        ElseIf bmi = 11 Then
            Return CInt(1338)
        ElseIf bmi < 11 And bmi > 10 Then
            Return CInt(((11 - bmi) * 44) + 1338)
        ElseIf bmi = 10 Then
            Return CInt(1382)
        End If

    End Function

    ''' <summary>
    ''' Same scheme as the boys' x mapping but fitted to the girls' BMI image: 24 months at pixel
    ''' 181 through 252 months at 1050, with 45 or 46 pixels per year. Example: 100 months gives
    ''' 4/12*46 + 455 = 470.33, rounded to 470. Under 24 months returns 0 and over 252 returns -7,
    ''' and both are skipped when plotting.
    ''' </summary>
    Private Function CalculateGirlsBMIXpixel(ByVal age As Integer) As Integer
        If age = 24 Then
            Return 181
        ElseIf age > 24 And age < 36 Then
            Return CInt(((age - 24) / 12 * 46) + 181)
        ElseIf age = 36 Then
            Return CInt(227)
        ElseIf age > 36 And age < 48 Then
            Return CInt(((age - 36) / 12 * 46) + 227)
        ElseIf age = 48 Then
            Return CInt(273)
        ElseIf age > 48 And age < 60 Then
            Return CInt(((age - 48) / 12 * 45) + 273)
        ElseIf age = 60 Then
            Return CInt(318)
        ElseIf age > 60 And age < 72 Then
            Return CInt(((age - 60) / 12 * 46) + 318)
        ElseIf age = 72 Then
            Return CInt(364)
        ElseIf age > 72 And age < 84 Then
            Return CInt(((age - 72) / 12 * 46) + 364)
        ElseIf age = 84 Then
            Return CInt(410)
        ElseIf age > 84 And age < 96 Then
            Return CInt((age - 84) / 12 * 45 + 410)
        ElseIf age = 96 Then
            Return CInt(455)
        ElseIf age > 96 And age < 108 Then
            Return CInt(((age - 96) / 12 * 46) + 455)
        ElseIf age = 108 Then
            Return CInt(501)
        ElseIf age > 108 And age < 120 Then
            Return CInt(((age - 108) / 12 * 46) + 501)
        ElseIf age = 120 Then
            Return CInt(547)
        ElseIf age > 120 And age < 132 Then
            Return CInt(((age - 120) / 12 * 46) + 547)
        ElseIf age = 132 Then
            Return CInt(593)
        ElseIf age > 132 And age < 144 Then
            Return CInt(((age - 132) / 12 * 45) + 593)
        ElseIf age = 144 Then
            Return CInt(638)
        ElseIf age > 144 And age < 156 Then
            Return CInt(((age - 144) / 12 * 46) + 638)
        ElseIf age = 156 Then
            Return CInt(684)
        ElseIf age > 156 And age < 168 Then
            Return CInt(((age - 156) / 12 * 46) + 684)
        ElseIf age = 168 Then
            Return CInt(730)
        ElseIf age > 168 And age < 180 Then
            Return CInt(((age - 168) / 12 * 45) + 730)
        ElseIf age = 180 Then
            Return CInt(775)
        ElseIf age > 180 And age < 192 Then
            Return CInt(((age - 180) / 12 * 46) + 775)
        ElseIf age = 192 Then
            Return CInt(821)
        ElseIf age > 192 And age < 204 Then
            Return CInt(((age - 192) / 12 * 46) + 821)
        ElseIf age = 204 Then
            Return CInt(867)
        ElseIf age > 204 And age < 216 Then
            Return CInt(((age - 204) / 12 * 46) + 867)
        ElseIf age = 216 Then
            Return CInt(913)
        ElseIf age > 216 And age < 228 Then
            Return CInt(((age - 216) / 12 * 45) + 913)
        ElseIf age = 228 Then
            Return CInt(958)
        ElseIf age > 228 And age < 240 Then
            Return CInt(((age - 228) / 12 * 46) + 958)
        ElseIf age = 240 Then
            Return CInt(1004)
        ElseIf age > 240 And age < 252 Then
            Return CInt(((age - 240) / 12 * 46) + 1004)
        ElseIf age = 252 Then
            Return CInt(1050)
        ElseIf age > 252 Then
            Return -7
        End If

    End Function

    ''' <summary>
    ''' Girls' counterpart of the BMI y mapping: 37 at pixel 179 down to 10 at 1384, 44 or 45 pixels
    ''' per BMI unit, and 0 outside 10 to 37. Example: 15.2 gives (16 - 15.2) * 45 + 1116 = 1152.
    ''' </summary>
    Private Function CalculateGirlsBMIYpixel(ByVal bmi As Double) As Double
        If bmi = 37 Then
            Return 179
        ElseIf bmi < 37 And bmi > 36 Then
            Return CInt(((37 - bmi) * 45) + 179)
        ElseIf bmi = 36 Then
            Return CInt(224)
        ElseIf bmi < 36 And bmi > 35 Then
            Return CInt(((36 - bmi) * 45) + 224)
        ElseIf bmi = 35 Then
            Return CInt(269)
        ElseIf bmi < 35 And bmi > 34 Then
            Return CInt(((35 - bmi) * 44) + 269)
        ElseIf bmi = 34 Then
            Return CInt(313)
        ElseIf bmi < 34 And bmi > 33 Then
            Return CInt(((34 - bmi) * 45) + 313)
        ElseIf bmi = 33 Then
            Return CInt(358)
        ElseIf bmi < 33 And bmi > 32 Then
            Return CInt(((33 - bmi) * 44) + 358)
        ElseIf bmi = 32 Then
            Return CInt(402)
        ElseIf bmi < 32 And bmi > 31 Then
            Return CInt(((32 - bmi) * 45) + 402)
        ElseIf bmi = 31 Then
            Return CInt(447)
        ElseIf bmi < 31 And bmi > 30 Then
            Return CInt(((31 - bmi) * 45) + 447)
        ElseIf bmi = 30 Then
            Return CInt(492)
        ElseIf bmi < 30 And bmi > 29 Then
            Return CInt(((30 - bmi) * 44) + 492)
        ElseIf bmi = 29 Then
            Return CInt(536)
        ElseIf bmi < 29 And bmi > 28 Then
            Return CInt(((29 - bmi) * 45) + 536)
        ElseIf bmi = 28 Then
            Return CInt(581)
        ElseIf bmi < 28 And bmi > 27 Then
            Return CInt(((28 - bmi) * 44) + 581)
        ElseIf bmi = 27 Then
            Return CInt(625)
        ElseIf bmi < 27 And bmi > 26 Then
            Return CInt(((27 - bmi) * 45) + 625)
        ElseIf bmi = 26 Then
            Return CInt(670)
        ElseIf bmi < 26 And bmi > 25 Then
            Return CInt(((26 - bmi) * 45) + 670)
        ElseIf bmi = 25 Then
            Return CInt(715)
        ElseIf bmi < 25 And bmi > 24 Then
            Return CInt(((25 - bmi) * 44) + 715)
        ElseIf bmi = 24 Then
            Return CInt(759)
        ElseIf bmi < 24 And bmi > 23 Then
            Return CInt(((24 - bmi) * 45) + 759)
        ElseIf bmi = 23 Then
            Return CInt(804)
        ElseIf bmi < 23 And bmi > 22 Then
            Return CInt(((23 - bmi) * 44) + 804)
        ElseIf bmi = 22 Then
            Return CInt(848)
        ElseIf bmi < 22 And bmi > 21 Then
            Return CInt(((22 - bmi) * 45) + 848)
        ElseIf bmi = 21 Then
            Return CInt(893)
        ElseIf bmi < 21 And bmi > 20 Then
            ' As in the boys' mapping, this branch returns an unrounded Double that CreateChart
            ' rounds later.
            Return ((21 - bmi) * 45) + 893
        ElseIf bmi = 20 Then
            Return CInt(938)
        ElseIf bmi < 20 And bmi > 19 Then
            Return CInt(((20 - bmi) * 44) + 938)
        ElseIf bmi = 19 Then
            Return CInt(982)
        ElseIf bmi < 19 And bmi > 18 Then
            Return CInt(((19 - bmi) * 45) + 982)
        ElseIf bmi = 18 Then
            Return CInt(1027)
        ElseIf bmi < 18 And bmi > 17 Then
            Return CInt(((18 - bmi) * 44) + 1027)
        ElseIf bmi = 17 Then
            Return CInt(1071)
        ElseIf bmi < 17 And bmi > 16 Then
            Return CInt(((17 - bmi) * 45) + 1071)
        ElseIf bmi = 16 Then
            Return CInt(1116)
        ElseIf bmi < 16 And bmi > 15 Then
            Return CInt(((16 - bmi) * 45) + 1116)
        ElseIf bmi = 15 Then
            Return CInt(1161)
        ElseIf bmi < 15 And bmi > 14 Then
            Return CInt(((15 - bmi) * 44) + 1161)
        ElseIf bmi = 14 Then
            Return CInt(1205)
        ElseIf bmi < 14 And bmi > 13 Then
            Return CInt(((14 - bmi) * 45) + 1205)
        ElseIf bmi = 13 Then
            Return CInt(1250)
        ElseIf bmi < 13 And bmi > 12 Then
            Return CInt(((13 - bmi) * 44) + 1250)
        ElseIf bmi = 12 Then
            Return CInt(1294)
        ElseIf bmi < 12 And bmi > 11 Then
            Return CInt(((12 - bmi) * 45) + 1294)
        ElseIf bmi = 11 Then
            Return CInt(1339)
        ElseIf bmi < 11 And bmi > 10 Then
            Return CInt(((11 - bmi) * 45) + 1339)
        ElseIf bmi = 10 Then
            Return CInt(1384)
        End If

    End Function

    ''' <summary>
    ''' Maps age in months to an x pixel on the boys' stature image. Its year columns are wider, 47
    ''' to 51 pixels, and start at 252 for 24 months. The weight and height markers of a visit share
    ''' this x. Example: 150 months gives 6/12*49 + 744 = 768.5, which CInt rounds to the even 768.
    ''' </summary>
    Private Function CalcBoysStatureXpixel(ByVal age As Integer) As Integer
        If age = 24 Then
            Return 252
        ElseIf age > 24 And age < 36 Then
            Return CInt(((age - 24) / 12 * 50) + 252)
        ElseIf age = 36 Then
            Return 302
        ElseIf age > 36 And age < 48 Then
            Return CInt(((age - 36) / 12 * 49) + 302)
        ElseIf age = 48 Then
            Return 351
        ElseIf age > 48 And age < 60 Then
            Return CInt(((age - 48) / 12 * 50) + 351)
        ElseIf age = 60 Then
            Return 401
        ElseIf age > 60 And age < 72 Then
            Return CInt(((age - 60) / 12 * 47) + 401)
        ElseIf age = 72 Then
            Return 448
        ElseIf age > 72 And age < 84 Then
            Return CInt(((age - 72) / 12 * 49) + 448)
        ElseIf age = 84 Then
            Return 497
        ElseIf age > 84 And age < 96 Then
            Return CInt(((age - 84) / 12 * 49) + 497)
        ElseIf age = 96 Then
            Return 546
        ElseIf age > 96 And age < 108 Then
            Return CInt(((age - 96) / 12 * 51) + 546)
        ElseIf age = 108 Then
            Return 597
        ElseIf age > 108 And age < 120 Then
            Return CInt(((age - 108) / 12 * 48) + 597)
        ElseIf age = 120 Then
            Return 645
        ElseIf age > 120 And age < 132 Then
            Return CInt(((age - 120) / 12 * 50) + 645)
        ElseIf age = 132 Then
            Return 695
        ElseIf age > 132 And age < 144 Then
            Return CInt(((age - 132) / 12 * 49) + 695)
        ElseIf age = 144 Then
            Return 744
        ElseIf age > 144 And age < 156 Then
            Return CInt(((age - 144) / 12 * 49) + 744)
        ElseIf age = 156 Then
            Return 793
        ElseIf age > 156 And age < 168 Then
            Return CInt(((age - 156) / 12 * 50) + 793)
        ElseIf age = 168 Then
            Return 843
        ElseIf age > 168 And age < 180 Then
            Return CInt(((age - 168) / 12 * 49) + 843)
        ElseIf age = 180 Then
            Return 892
        ElseIf age > 180 And age < 192 Then
            Return CInt(((age - 180) / 12 * 48) + 892)
        ElseIf age = 192 Then
            Return 940
        ElseIf age > 192 And age < 204 Then
            Return CInt(((age - 192) / 12 * 50) + 940)
        ElseIf age = 204 Then
            Return 990
        ElseIf age > 204 And age < 216 Then
            Return CInt(((age - 204) / 12 * 49) + 990)
        ElseIf age = 216 Then
            Return 1039
        ElseIf age > 216 And age < 228 Then
            Return CInt(((age - 216) / 12 * 49) + 1039)
        ElseIf age = 228 Then
            Return 1088
        ElseIf age > 228 And age < 240 Then
            Return CInt(((age - 228) / 12 * 50) + 1088)
        ElseIf age = 240 Then
            Return 1138
        ElseIf age > 240 Then
            ' Ages past 240 months are pinned to the 240-month column instead of being skipped, so
            ' such a visit is drawn at that edge of the grid.
            Return 1138
        End If

    End Function

    ''' <summary>
    ''' Maps weight in pounds to a y pixel on the boys' stature image, with larger weights higher
    ''' up. Anchors sit every 10 pounds from 10 at pixel 1651 to 240 at 695, 41 to 43 pixels apart
    ''' (28 for the first step). Example: 132.28 pounds gives 1159 - 2.28/10*43 = 1149.2, rounded to
    ''' 1149. Below 10 pounds nothing matches and 0 comes back, so no marker is drawn.
    ''' </summary>
    Private Function CalcBoysStatureWeightYpixel(ByVal weight As Double) As Double 'male stature for weight
        If weight = 10 Then
            Return 1651
        ElseIf weight < 20 And weight > 10 Then
            Return CInt(1651 - (weight - 10) / 10 * 28)
        ElseIf weight = 20 Then
            Return 1623
        ElseIf weight < 30 And weight > 20 Then
            Return CInt(1623 - (weight - 20) / 10 * 43)
        ElseIf weight = 30 Then
            Return 1580
        ElseIf weight < 40 And weight > 30 Then
            Return CInt(1580 - (weight - 30) / 10 * 42)
        ElseIf weight = 40 Then
            Return 1538
        ElseIf weight < 50 And weight > 40 Then
            Return CInt(1538 - (weight - 40) / 10 * 42)
        ElseIf weight = 50 Then
            Return 1496
        ElseIf weight < 60 And weight > 50 Then
            Return CInt(1496 - (weight - 50) / 10 * 42)
        ElseIf weight = 60 Then
            Return 1454
        ElseIf weight < 70 And weight > 60 Then
            Return CInt(1454 - (weight - 60) / 10 * 42)
        ElseIf weight = 70 Then
            Return 1412
        ElseIf weight < 80 And weight > 70 Then
            Return CInt(1412 - (weight - 70) / 10 * 43)
        ElseIf weight = 80 Then
            Return 1369
        ElseIf weight < 90 And weight > 80 Then
            Return CInt(1369 - (weight - 80) / 10 * 42)
        ElseIf weight = 90 Then
            Return 1327
        ElseIf weight < 100 And weight > 90 Then
            Return CInt(1327 - (weight - 90) / 10 * 42)
        ElseIf weight = 100 Then
            Return 1285
        ElseIf weight < 110 And weight > 100 Then
            Return CInt(1285 - (weight - 100) / 10 * 42)
        ElseIf weight = 110 Then
            Return 1243
        ElseIf weight < 120 And weight > 110 Then
            Return CInt(1243 - (weight - 110) / 10 * 42)
        ElseIf weight = 120 Then
            Return 1201
        ElseIf weight < 130 And weight > 120 Then
            Return CInt(1201 - (weight - 120) / 10 * 42)
        ElseIf weight = 130 Then
            Return 1159
        ElseIf weight < 140 And weight > 130 Then
            Return CInt(1159 - (weight - 130) / 10 * 43)
        ElseIf weight = 140 Then
            Return 1116
        ElseIf weight < 150 And weight > 140 Then
            Return CInt(1116 - (weight - 140) / 10 * 42)
        ElseIf weight = 150 Then
            Return 1074
        ElseIf weight < 160 And weight > 150 Then
            Return CInt(1074 - (weight - 150) / 10 * 41)
        ElseIf weight = 160 Then
            Return 1033
        ElseIf weight < 170 And weight > 160 Then
            Return CInt(1033 - (weight - 160) / 10 * 43)
        ElseIf weight = 170 Then
            Return 990
        ElseIf weight < 180 And weight > 170 Then
            Return CInt(990 - (weight - 170) / 10 * 42)
        ElseIf weight = 180 Then
            Return 948
        ElseIf weight < 190 And weight > 180 Then
            Return CInt(948 - (weight - 180) / 10 * 42)
        ElseIf weight = 190 Then
            Return 906
        ElseIf weight < 200 And weight > 190 Then
            Return CInt(906 - (weight - 190) / 10 * 42)
        ElseIf weight = 200 Then
            Return 864
        ElseIf weight < 210 And weight > 200 Then
            Return CInt(864 - (weight - 200) / 10 * 43)
        ElseIf weight = 210 Then
            Return 821
        ElseIf weight < 220 And weight > 210 Then
            Return CInt(821 - (weight - 210) / 10 * 41)
        ElseIf weight = 220 Then
            Return 780
        ElseIf weight < 230 And weight > 220 Then
            Return CInt(780 - (weight - 220) / 10 * 43)
        ElseIf weight = 230 Then
            Return 737
        ElseIf weight < 240 And weight > 230 Then
            Return CInt(737 - (weight - 230) / 10 * 42)
        ElseIf weight = 240 Then
            Return 695
        ElseIf weight > 240 Then
            ' Weights over 240 pounds are pinned to the 240-pound line rather than skipped.
            Return 695

        End If
    End Function

    ''' <summary>
    ''' Maps height in inches to a y pixel on the boys' stature image, with one anchor per inch from
    ''' 30 at pixel 1326 to 76 at 245, 22 to 26 pixels apart, interpolating down from the next whole
    ''' inch. Heights outside 30 to 76 return 0 and are not drawn; unlike weight, there is no clamp.
    ''' Example: 66.93 inches gives (67 - 66.93) * 24 + 456 = 457.68, rounded to 458.
    ''' </summary>
    Private Function CalcBoysStatureHeightYpixel(ByVal height As Double) As Double 'male stature for height
        If height = 30 Then
            Return 1326
        ElseIf height < 31 And height > 30 Then
            Return CInt((31 - height) * 23 + 1303)
        ElseIf height = 31 Then
            Return 1303
        ElseIf height < 32 And height > 31 Then
            Return CInt((32 - height) * 26 + 1277)
        ElseIf height = 32 Then
            Return 1277
        ElseIf height < 33 And height > 32 Then
            Return CInt((33 - height) * 22 + 1255)
        ElseIf height = 33 Then
            Return 1255
        ElseIf height < 34 And height > 33 Then
            Return CInt((34 - height) * 24 + 1231)
        ElseIf height = 34 Then
            Return 1231
        ElseIf height < 35 And height > 34 Then
            Return CInt((35 - height) * 23 + 1208)
        ElseIf height = 35 Then
            Return 1208
        ElseIf height < 36 And height > 35 Then
            Return CInt((36 - height) * 24 + 1184)
        ElseIf height = 36 Then
            Return 1184
        ElseIf height < 37 And height > 36 Then
            Return CInt((37 - height) * 23 + 1161)
        ElseIf height = 37 Then
            Return 1161
        ElseIf height < 38 And height > 37 Then
            Return CInt((38 - height) * 24 + 1137)
        ElseIf height = 38 Then
            Return 1137
        ElseIf height < 39 And height > 38 Then
            Return CInt((39 - height) * 23 + 1114)
        ElseIf height = 39 Then
            Return 1114
        ElseIf height < 40 And height > 39 Then
            Return CInt((40 - height) * 24 + 1090)
        ElseIf height = 40 Then
            Return 1090
        ElseIf height < 41 And height > 40 Then
            Return CInt((41 - height) * 23 + 1067)
        ElseIf height = 41 Then
            Return 1067
        ElseIf height < 42 And height > 41 Then
            Return CInt((42 - height) * 23 + 1044)
        ElseIf height = 42 Then
            Return 1044
        ElseIf height < 43 And height > 42 Then
            Return CInt((43 - height) * 24 + 1020)
        ElseIf height = 43 Then
            Return 1020
        ElseIf height < 44 And height > 43 Then
            Return CInt((44 - height) * 24 + 996)
        ElseIf height = 44 Then
            Return 996
        ElseIf height < 45 And height > 44 Then
            Return CInt((45 - height) * 23 + 973)
        ElseIf height = 45 Then
            Return 973
        ElseIf height < 46 And height > 45 Then
            Return CInt((46 - height) * 23 + 950)
        ElseIf height = 46 Then
            Return 950
        ElseIf height < 47 And height > 46 Then
            ' This branch leaves the Double unrounded; CreateChart's CInt calls round it when the
            ' marker is placed.
            Return (47 - height) * 24 + 926
        ElseIf height = 47 Then
            Return 926
        ElseIf height < 48 And height > 47 Then
            Return CInt((48 - height) * 24 + 902)
        ElseIf height = 48 Then
            Return 902
        ElseIf height < 49 And height > 48 Then
            Return CInt((49 - height) * 23 + 879)
        ElseIf height = 49 Then
            Return 879
        ElseIf height < 50 And height > 49 Then
            Return CInt((50 - height) * 23 + 856)
        ElseIf height = 50 Then
            Return 856
        ElseIf height < 51 And height > 50 Then
            Return CInt((51 - height) * 24 + 832)
        ElseIf height = 51 Then
            Return 832
        ElseIf height < 52 And height > 51 Then
            Return CInt((52 - height) * 24 + 808)
        ElseIf height = 52 Then
            Return 808
        ElseIf height < 53 And height > 52 Then
            Return CInt((53 - height) * 23 + 785)
        ElseIf height = 53 Then
            Return 785
        ElseIf height < 54 And height > 53 Then
            Return CInt((54 - height) * 24 + 761)
        ElseIf height = 54 Then
            Return 761
        ElseIf height < 55 And height > 54 Then
            Return CInt((55 - height) * 23 + 738)
        ElseIf height = 55 Then
            Return 738
        ElseIf height < 56 And height > 55 Then
            Return CInt((56 - height) * 24 + 714)
        ElseIf height = 56 Then
            Return 714
        ElseIf height < 57 And height > 56 Then
            Return CInt((57 - height) * 23 + 691)
        ElseIf height = 57 Then
            Return 691
        ElseIf height < 58 And height > 57 Then
            Return CInt((58 - height) * 24 + 667)
        ElseIf height = 58 Then
            Return 667
        ElseIf height < 59 And height > 58 Then
            Return CInt((59 - height) * 23 + 644)
        ElseIf height = 59 Then
            Return 644
        ElseIf height < 60 And height > 59 Then
            Return CInt((60 - height) * 24 + 620)
        ElseIf height = 60 Then
            Return 620
        ElseIf height < 61 And height > 60 Then
            Return CInt((61 - height) * 23 + 597)
        ElseIf height = 61 Then
            Return 597
        ElseIf height < 62 And height > 61 Then
            Return CInt((62 - height) * 24 + 573)
        ElseIf height = 62 Then
            Return 573
        ElseIf height < 63 And height > 62 Then
            Return CInt((63 - height) * 23 + 550)
        ElseIf height = 63 Then
            Return 550
        ElseIf height < 64 And height > 63 Then
            Return CInt((64 - height) * 23 + 527)
        ElseIf height = 64 Then
            Return 527
        ElseIf height < 65 And height > 64 Then
            Return CInt((65 - height) * 24 + 503)
        ElseIf height = 65 Then
            Return 503
        ElseIf height < 66 And height > 65 Then
            Return CInt((66 - height) * 23 + 480)
        ElseIf height = 66 Then
            Return 480
        ElseIf height < 67 And height > 66 Then
            Return CInt((67 - height) * 24 + 456)
        ElseIf height = 67 Then
            Return 456
        ElseIf height < 68 And height > 67 Then
            Return CInt((68 - height) * 23 + 433)
        ElseIf height = 68 Then
            Return 433
        ElseIf height < 69 And height > 68 Then
            Return CInt((69 - height) * 24 + 409)
        ElseIf height = 69 Then
            Return 409
        ElseIf height < 70 And height > 69 Then
            Return CInt((70 - height) * 23 + 386)
        ElseIf height = 70 Then
            Return 386
        ElseIf height < 71 And height > 70 Then
            Return CInt((71 - height) * 24 + 362)
        ElseIf height = 71 Then
            Return 362
        ElseIf height < 72 And height > 71 Then
            Return CInt((72 - height) * 24 + 338)
        ElseIf height = 72 Then
            Return 338
        ElseIf height < 73 And height > 72 Then
            Return CInt((73 - height) * 23 + 315)
        ElseIf height = 73 Then
            Return 315
        ElseIf height < 74 And height > 73 Then
            Return CInt((74 - height) * 24 + 291)
        ElseIf height = 74 Then
            Return 291
        ElseIf height < 75 And height > 74 Then
            Return CInt((75 - height) * 23 + 268)
        ElseIf height = 75 Then
            Return 268
        ElseIf height < 76 And height > 75 Then
            Return CInt((76 - height) * 23 + 245)
        ElseIf height = 76 Then
            Return 245

        End If

    End Function

    ''' <summary>
    ''' Girls' stature x mapping: pixel 216 for 24 months, 42 or 43 pixels per year, and ages past
    ''' 240 months pinned at 982. Example: 132 months is an anchor and returns 599 directly, while
    ''' 138 gives 6/12*42 + 599 = 620.
    ''' </summary>
    Private Function CalcGirlsStatureXpixel(ByVal age As Integer) As Integer
        If age = 24 Then
            Return 216
        ElseIf age > 24 And age < 36 Then
            Return CInt(((age - 24) / 12 * 43) + 216)
        ElseIf age = 36 Then
            Return 259
        ElseIf age > 36 And age < 48 Then
            Return CInt(((age - 36) / 12 * 42) + 259)
        ElseIf age = 48 Then
            Return 301
        ElseIf age > 48 And age < 60 Then
            Return CInt(((age - 48) / 12 * 43) + 301)
        ElseIf age = 60 Then
            Return 344
        ElseIf age > 60 And age < 72 Then
            Return CInt(((age - 60) / 12 * 42) + 344)
        ElseIf age = 72 Then
            Return 386
        ElseIf age > 72 And age < 84 Then
            Return CInt(((age - 72) / 12 * 43) + 386)
        ElseIf age = 84 Then
            Return 429
        ElseIf age > 84 And age < 96 Then
            Return CInt(((age - 84) / 12 * 42) + 429)
        ElseIf age = 96 Then
            Return 471
        ElseIf age > 96 And age < 108 Then
            Return CInt(((age - 96) / 12 * 43) + 471)
        ElseIf age = 108 Then
            Return 514
        ElseIf age > 108 And age < 120 Then
            Return CInt(((age - 108) / 12 * 42) + 514)
        ElseIf age = 120 Then
            Return 556
        ElseIf age > 120 And age < 132 Then
            Return CInt(((age - 120) / 12 * 43) + 556)
        ElseIf age = 132 Then
            Return 599
        ElseIf age > 132 And age < 144 Then
            Return CInt(((age - 132) / 12 * 42) + 599)
        ElseIf age = 144 Then
            Return 641
        ElseIf age > 144 And age < 156 Then
            Return CInt(((age - 144) / 12 * 43) + 641)
        ElseIf age = 156 Then
            Return 684
        ElseIf age > 156 And age < 168 Then
            Return CInt(((age - 156) / 12 * 43) + 684)
        ElseIf age = 168 Then
            Return 727
        ElseIf age > 168 And age < 180 Then
            Return CInt(((age - 168) / 12 * 42) + 727)
        ElseIf age = 180 Then
            Return 769
        ElseIf age > 180 And age < 192 Then
            Return CInt(((age - 180) / 12 * 43) + 769)
        ElseIf age = 192 Then
            Return 812
        ElseIf age > 192 And age < 204 Then
            Return CInt(((age - 192) / 12 * 42) + 812)
        ElseIf age = 204 Then
            Return 854
        ElseIf age > 204 And age < 216 Then
            Return CInt(((age - 204) / 12 * 43) + 854)
        ElseIf age = 216 Then
            Return 897
        ElseIf age > 216 And age < 228 Then
            Return CInt(((age - 216) / 12 * 42) + 897)
        ElseIf age = 228 Then
            Return 939
        ElseIf age > 228 And age < 240 Then
            Return CInt(((age - 228) / 12 * 43) + 939)
        ElseIf age = 240 Then
            Return 982
        ElseIf age > 240 Then
            ' Same pinning as the boys' stature chart: any age over 240 months lands on the last
            ' column.
            Return 982

        End If

    End Function

    ''' <summary>
    ''' Girls' stature weight mapping: 10 pounds at pixel 1428 to 240 at 601, 25 pixels for the
    ''' first step and 36 or 37 per 10 pounds after that. Over 240 is pinned at 601; under 10
    ''' returns 0. Example: 95 pounds gives 1148 - 5/10*37 = 1129.5, which CInt rounds to the even
    ''' 1130.
    ''' </summary>
    Private Function CalcGirlsStatureWeightYpixel(ByVal weight As Double) As Double 'Female stature for weight
        If weight = 10 Then
            Return 1428
        ElseIf weight < 20 And weight > 10 Then
            Return CInt(1428 - (weight - 10) / 10 * 25)
        ElseIf weight = 20 Then
            Return 1403
        ElseIf weight < 30 And weight > 20 Then
            Return CInt(1403 - (weight - 20) / 10 * 36)
        ElseIf weight = 30 Then
            Return 1367
        ElseIf weight < 40 And weight > 30 Then
            Return CInt(1367 - (weight - 30) / 10 * 37)
        ElseIf weight = 40 Then
            Return 1330
        ElseIf weight < 50 And weight > 40 Then
            Return CInt(1330 - (weight - 40) / 10 * 36)
        ElseIf weight = 50 Then
            Return 1294
        ElseIf weight < 60 And weight > 50 Then
            Return CInt(1294 - (weight - 50) / 10 * 37)
        ElseIf weight = 60 Then
            Return 1257
        ElseIf weight < 70 And weight > 60 Then
            Return CInt(1257 - (weight - 60) / 10 * 36)
        ElseIf weight = 70 Then
            Return 1221
        ElseIf weight < 80 And weight > 70 Then
            Return CInt(1221 - (weight - 70) / 10 * 36)
        ElseIf weight = 80 Then
            Return 1185
        ElseIf weight < 90 And weight > 80 Then
            Return CInt(1185 - (weight - 80) / 10 * 37)
        ElseIf weight = 90 Then
            Return 1148
        ElseIf weight < 100 And weight > 90 Then
            Return CInt(1148 - (weight - 90) / 10 * 37)
        ElseIf weight = 100 Then
            Return 1111
        ElseIf weight < 110 And weight > 100 Then
            Return CInt(1111 - (weight - 100) / 10 * 36)
        ElseIf weight = 110 Then
            Return 1075
        ElseIf weight < 120 And weight > 110 Then
            Return CInt(1075 - (weight - 110) / 10 * 36)
        ElseIf weight = 120 Then
            Return 1039
        ElseIf weight < 130 And weight > 120 Then
            Return CInt(1039 - (weight - 120) / 10 * 37)
        ElseIf weight = 130 Then
            Return 1002
        ElseIf weight < 140 And weight > 130 Then
            Return CInt(1002 - (weight - 130) / 10 * 36)
        ElseIf weight = 140 Then
            Return 966
        ElseIf weight < 150 And weight > 140 Then
            Return CInt(966 - (weight - 140) / 10 * 37)
        ElseIf weight = 150 Then
            Return 929
        ElseIf weight < 160 And weight > 150 Then
            Return CInt(929 - (weight - 150) / 10 * 36)
        ElseIf weight = 160 Then
            Return 893
        ElseIf weight < 170 And weight > 160 Then
            Return CInt(893 - (weight - 160) / 10 * 36)
        ElseIf weight = 170 Then
            Return 857
        ElseIf weight < 180 And weight > 170 Then
            Return CInt(857 - (weight - 170) / 10 * 37)
        ElseIf weight = 180 Then
            Return 820
        ElseIf weight < 190 And weight > 180 Then
            Return CInt(820 - (weight - 180) / 10 * 36)
        ElseIf weight = 190 Then
            Return 784
        ElseIf weight < 200 And weight > 190 Then
            Return CInt(784 - (weight - 190) / 10 * 37)
        ElseIf weight = 200 Then
            Return 747
        ElseIf weight < 210 And weight > 200 Then
            Return CInt(747 - (weight - 200) / 10 * 37)
        ElseIf weight = 210 Then
            Return 710
        ElseIf weight < 220 And weight > 210 Then
            Return CInt(710 - (weight - 210) / 10 * 36)
        ElseIf weight = 220 Then
            Return 674
        ElseIf weight < 230 And weight > 220 Then
            Return CInt(674 - (weight - 220) / 10 * 36)
        ElseIf weight = 230 Then
            Return 638
        ElseIf weight < 240 And weight > 230 Then
            Return CInt(638 - (weight - 230) / 10 * 37)
        ElseIf weight = 240 Then
            Return 601
        ElseIf weight > 240 Then
            Return 601
        End If
    End Function

    ''' <summary>
    ''' Girls' stature height mapping: 30 inches at pixel 1147 to 76 at 212, 20 or 21 pixels per
    ''' inch, and 0 outside that range, so those heights get no marker. Example: 60.5 inches gives
    ''' (61 - 60.5) * 21 + 516 = 526.5, rounded to the even 526.
    ''' </summary>
    Private Function CalcGirlsStatureHeightYpixel(ByVal height As Double) As Double 'Female stature for height
        If height = 30 Then
            Return 1147
        ElseIf height < 31 And height > 30 Then
            Return CInt((31 - height) * 21 + 1126)
        ElseIf height = 31 Then
            Return 1126
        ElseIf height < 32 And height > 31 Then
            Return CInt((32 - height) * 20 + 1106)
        ElseIf height = 32 Then
            Return 1106
        ElseIf height < 33 And height > 32 Then
            Return CInt((33 - height) * 20 + 1086)
        ElseIf height = 33 Then
            Return 1086
        ElseIf height < 34 And height > 33 Then
            Return CInt((34 - height) * 21 + 1065)
        ElseIf height = 34 Then
            Return 1065
        ElseIf height < 35 And height > 34 Then
            Return CInt((35 - height) * 20 + 1045)
        ElseIf height = 35 Then
            Return 1045
        ElseIf height < 36 And height > 35 Then
            Return CInt((36 - height) * 20 + 1025)
        ElseIf height = 36 Then
            Return 1025
        ElseIf height < 37 And height > 36 Then
            Return CInt((37 - height) * 21 + 1004)
        ElseIf height = 37 Then
            Return 1004
        ElseIf height < 38 And height > 37 Then
            Return CInt((38 - height) * 20 + 984)
        ElseIf height = 38 Then
            Return 984
        ElseIf height < 39 And height > 38 Then
            Return CInt((39 - height) * 20 + 964)
        ElseIf height = 39 Then
            Return 964
        ElseIf height < 40 And height > 39 Then
            Return CInt((40 - height) * 21 + 943)
        ElseIf height = 40 Then
            Return 943
        ElseIf height < 41 And height > 40 Then
            Return CInt((41 - height) * 20 + 923)
        ElseIf height = 41 Then
            Return 923
        ElseIf height < 42 And height > 41 Then
            Return CInt((42 - height) * 20 + 903)
        ElseIf height = 42 Then
            Return 903
        ElseIf height < 43 And height > 42 Then
            Return CInt((43 - height) * 20 + 883)
        ElseIf height = 43 Then
            Return 883
        ElseIf height < 44 And height > 43 Then
            Return CInt((44 - height) * 21 + 862)
        ElseIf height = 44 Then
            Return 862
        ElseIf height < 45 And height > 44 Then
            Return CInt((45 - height) * 20 + 842)
        ElseIf height = 45 Then
            Return 842
        ElseIf height < 46 And height > 45 Then
            Return CInt((46 - height) * 21 + 821)
        ElseIf height = 46 Then
            Return 821
        ElseIf height < 47 And height > 46 Then
            ' Returned unrounded, like the matching branch on the boys' height chart.
            Return (47 - height) * 20 + 801
        ElseIf height = 47 Then
            Return 801
        ElseIf height < 48 And height > 47 Then
            Return CInt((48 - height) * 20 + 781)
        ElseIf height = 48 Then
            Return 781
        ElseIf height < 49 And height > 48 Then
            Return CInt((49 - height) * 20 + 761)
        ElseIf height = 49 Then
            Return 761
        ElseIf height < 50 And height > 49 Then
            Return CInt((50 - height) * 21 + 740)
        ElseIf height = 50 Then
            Return 740
        ElseIf height < 51 And height > 50 Then
            Return CInt((51 - height) * 20 + 720)
        ElseIf height = 51 Then
            Return 720
        ElseIf height < 52 And height > 51 Then
            Return CInt((52 - height) * 21 + 699)
        ElseIf height = 52 Then
            Return 699
        ElseIf height < 53 And height > 52 Then
            Return CInt((53 - height) * 20 + 679)
        ElseIf height = 53 Then
            Return 679
        ElseIf height < 54 And height > 53 Then
            Return CInt((54 - height) * 20 + 659)
        ElseIf height = 54 Then
            Return 659
        ElseIf height < 55 And height > 54 Then
            Return CInt((55 - height) * 21 + 638)
        ElseIf height = 55 Then
            Return 638
        ElseIf height < 56 And height > 55 Then
            Return CInt((56 - height) * 20 + 618)
        ElseIf height = 56 Then
            Return 618
        ElseIf height < 57 And height > 56 Then
            Return CInt((57 - height) * 20 + 598)
        ElseIf height = 57 Then
            Return 598
        ElseIf height < 58 And height > 57 Then
            Return CInt((58 - height) * 21 + 577)
        ElseIf height = 58 Then
            Return 577
        ElseIf height < 59 And height > 58 Then
            Return CInt((59 - height) * 20 + 557)
        ElseIf height = 59 Then
            Return 557
        ElseIf height < 60 And height > 59 Then
            Return CInt((60 - height) * 20 + 537)
        ElseIf height = 60 Then
            Return 537
        ElseIf height < 61 And height > 60 Then
            Return CInt((61 - height) * 21 + 516)
        ElseIf height = 61 Then
            Return 516
        ElseIf height < 62 And height > 61 Then
            Return CInt((62 - height) * 20 + 496)
        ElseIf height = 62 Then
            Return 496
        ElseIf height < 63 And height > 62 Then
            Return CInt((63 - height) * 20 + 476)
        ElseIf height = 63 Then
            Return 476
        ElseIf height < 64 And height > 63 Then
            Return CInt((64 - height) * 21 + 455)
        ElseIf height = 64 Then
            Return 455
        ElseIf height < 65 And height > 64 Then
            Return CInt((65 - height) * 20 + 435)
        ElseIf height = 65 Then
            Return 435
        ElseIf height < 66 And height > 65 Then
            Return CInt((66 - height) * 20 + 415)
        ElseIf height = 66 Then
            Return 415
        ElseIf height < 67 And height > 66 Then
            Return CInt((67 - height) * 21 + 394)
        ElseIf height = 67 Then
            Return 394
        ElseIf height < 68 And height > 67 Then
            Return CInt((68 - height) * 20 + 374)
        ElseIf height = 68 Then
            Return 374
        ElseIf height < 69 And height > 68 Then
            Return CInt((69 - height) * 20 + 354)
        ElseIf height = 69 Then
            Return 354
        ElseIf height < 70 And height > 69 Then
            Return CInt((70 - height) * 20 + 334)
        ElseIf height = 70 Then
            Return 334
        ElseIf height < 71 And height > 70 Then
            Return CInt((71 - height) * 21 + 313)
        ElseIf height = 71 Then
            Return 313
        ElseIf height < 72 And height > 71 Then
            Return CInt((72 - height) * 20 + 293)
        ElseIf height = 72 Then
            Return 293
        ElseIf height < 73 And height > 72 Then
            Return CInt((73 - height) * 20 + 273)
        ElseIf height = 73 Then
            Return 273
        ElseIf height < 74 And height > 73 Then
            Return CInt((74 - height) * 21 + 252)
        ElseIf height = 74 Then
            Return 252
        ElseIf height < 75 And height > 74 Then
            Return CInt((75 - height) * 20 + 232)
        ElseIf height = 75 Then
            Return 232
        ElseIf height < 76 And height > 75 Then
            Return CInt((76 - height) * 20 + 212)
        ElseIf height = 76 Then
            Return 212

        End If
    End Function

    ''' <summary>
    ''' Draws on a copy of the bitmap from GetImage, so each call stamps the header and all visit
    ''' markers on the clean chart, never over what earlier calls drew. When sex and
    ''' graph type match none of the four branches, the result is Nothing.
    ''' </summary>
    Private Function CreateChart() As Bitmap
        ' Cloning gives this render its own copy, so the shared field image never keeps markers
        ' between calls. The ?. operator yields Nothing when GetImage does. The CType is needed
        ' because Clone returns Object under Option Strict.
        Dim chartPic As Bitmap = CType(GetImage()?.Clone(), Bitmap)
        Dim x1 As Integer
        Dim y1, y2, x2 As Integer
        ' Used only for the header text and white boxes. The markers are set pixel by pixel on
        ' chartPic after this object is disposed.
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(chartPic)
        Dim yCount, xCount As Integer
        Dim name As String = "Patient Name: " & currentPatientName
        ' The header shows when the chart was drawn, read from the clock on each call, not any
        ' visit date.
        Dim visit As String = "Date: " & DateAndTime.Now.ToString
        Dim visCount, age As Integer
        Dim xplot, yplot As Double

        ' On the BMI images the text is written straight onto the chart at fixed pixels in regular
        ' weight, the name at y 25 above the date at y 50.
        If currentGraphType = TypeofGraph.BMIForAge Then

            g.DrawString(visit, New Font("arial", 14, FontStyle.Regular), Brushes.Black, 100, 50)
            g.DrawString(name, New Font("arial", 16, FontStyle.Regular), Brushes.Black, 100, 25)
        ElseIf currentGraphType = TypeofGraph.StatureForAge And currentPatientSex = Sex.Female Then

            ' On the girls' stature image, a 450 by 75 white box at (700, 65) is painted first, so
            ' the bold name and date sit on a blank patch.
            Dim whiteBrush As New SolidBrush(Color.White)
            Dim myWidth, myLength As Integer
            Dim x4, y4 As Integer
            x4 = 700
            y4 = 65
            myLength = 75
            myWidth = 450
            g.FillRectangle(whiteBrush, x4, y4, myWidth, myLength)
            whiteBrush.Dispose()
            g.DrawString(visit, New Font("arial", 14, FontStyle.Bold), Brushes.Black, 700, 100)
            g.DrawString(name, New Font("arial", 16, FontStyle.Bold), Brushes.Black, 700, 70)
        ElseIf currentGraphType = TypeofGraph.StatureForAge And currentPatientSex = Sex.Male Then
            ' The boys' stature image uses a larger 500 by 100 box at (815, 65), with the text
            ' placed 10 pixels in from its left edge.
            Dim whiteBrush As New SolidBrush(Color.White)
            Dim myWidth, myLength As Integer
            Dim x3, y4 As Integer
            x3 = 815
            y4 = 65
            myLength = 100
            myWidth = 500
            g.FillRectangle(whiteBrush, x3, y4, myWidth, myLength)
            whiteBrush.Dispose()
            g.DrawString(visit, New Font("arial", 14, FontStyle.Bold), Brushes.Black, 825, 125)
            g.DrawString(name, New Font("arial", 16, FontStyle.Bold), Brushes.Black, 825, 100)
        End If
        ' Disposed here because everything after this point works through SetPixel on chartPic.
        g.Dispose()

        ' This is where the data plotting happens
        If currentGraphType = TypeofGraph.BMIForAge And currentPatientSex = Sex.Male Then
            ' Visits are drawn in the order they were added, so a later marker overwrites any
            ' pixels of an earlier one it overlaps.
            While visCount < visitRecords.Count

                ' CType unboxes a copy of the stored structure; nothing in the loop changes the
                ' stored visit.
                Dim row As PatientData = CType(visitRecords.Item(visCount), PatientData)
                'Figure out the X pos.
                age = AgeMonths(row.VisitDate)

                ' Both values come back as Doubles and are rounded only when the marker bounds are
                ' formed below. Example: 30 months and BMI 17.5 give a center of (202, 1048), so
                ' the red square spans x 198 to 206 and y 1044 to 1052.
                yplot = Me.CalculateBoysBMIYpixel(row.BodyMassIndex)
                xplot = Me.CalculateBoysBMIXpixel(age)
                'Need to double check each pixel then draw a different
                'color in the surrounding pixels to exactly where the actual point is
                x1 = CInt(xplot - 4)
                y1 = CInt(yplot - 4)
                x2 = CInt(xplot + 4)
                y2 = CInt(yplot + 4)
                ' The marker covers x-4 to x+4 and y-4 to y+4 inclusive, a 9 by 9 square. SetPixel
                ' throws for any coordinate outside the image, so a mapping that returned 0 (value
                ' out of chart range) or -7 (age past 252 months) leaves this visit's marker out,
                ' and the other visits are still plotted.
                For xCount = x1 To x2
                    For yCount = y1 To y2
                        If xplot > 0 And yplot > 0 Then chartPic.SetPixel(xCount, yCount, Color.Red)
                    Next
                Next
                ' Drawn after the square, so the single center pixel stays white and marks the
                ' exact plotted point inside the red outline.
                If xplot > 0 And yplot > 0 Then chartPic.SetPixel(CInt(xplot), CInt(yplot), Color.White)

                visCount = visCount + 1
            End While


            Return chartPic
        ElseIf currentGraphType = TypeofGraph.BMIForAge And currentPatientSex = Sex.Female Then
            ' Same loop as the boys' branch, using the girls' mappings: one red marker with a
            ' white center per visit.
            While visCount < visitRecords.Count
                Dim row As PatientData = CType(visitRecords.Item(visCount), PatientData)
                'Figure out the X pos.
                age = AgeMonths(row.VisitDate)

                yplot = Me.CalculateGirlsBMIYpixel(row.BodyMassIndex)
                xplot = Me.CalculateGirlsBMIXpixel(age)


                x1 = CInt(xplot - 4)
                y1 = CInt(yplot - 4)
                x2 = CInt(xplot + 4)
                y2 = CInt(yplot + 4)
                ' Same 9 by 9 marker as the boys' chart. A girls' mapping that returned 0 or -7
                ' leaves the marker out the same way.
                For xCount = x1 To x2
                    For yCount = y1 To y2
                        If xplot > 0 And yplot > 0 Then chartPic.SetPixel(xCount, yCount, Color.Red)
                    Next
                Next
                If xplot > 0 And yplot > 0 Then chartPic.SetPixel(CInt(xplot), CInt(yplot), Color.White)

                visCount = visCount + 1
            End While
            Return chartPic
        ElseIf currentGraphType = TypeofGraph.StatureForAge And currentPatientSex = Sex.Male Then

            ' Each visit gets two markers in the same x column, red for weight and then blue for
            ' height. Height is drawn second, so where the two squares overlap, blue wins.
            While visCount < visitRecords.Count
                Dim row As PatientData = CType(visitRecords.Item(visCount), PatientData)
                'Figure out the X pos.
                age = AgeMonths(row.VisitDate)

                ' Do the male stature for weight first
                yplot = Me.CalcBoysStatureWeightYpixel(row.Weight)
                xplot = Me.CalcBoysStatureXpixel(age)


                x1 = CInt(xplot - 4)
                y1 = CInt(yplot - 4)
                x2 = CInt(xplot + 4)
                y2 = CInt(yplot + 4)
                For xCount = x1 To x2
                    For yCount = y1 To y2
                        If xplot > 0 And yplot > 0 Then chartPic.SetPixel(xCount, yCount, Color.Red)
                    Next
                Next
                If xplot > 0 And yplot > 0 Then chartPic.SetPixel(CInt(xplot), CInt(yplot), Color.White)

                ' And now male stature chart for height

                row = CType(visitRecords.Item(visCount), PatientData)
                'Figure out the X pos.
                age = AgeMonths(row.VisitDate)

                ' Do the male stature chart for height
                yplot = Me.CalcBoysStatureHeightYpixel(row.Height)
                xplot = Me.CalcBoysStatureXpixel(age)


                x1 = CInt(xplot - 4)
                y1 = CInt(yplot - 4)
                x2 = CInt(xplot + 4)
                y2 = CInt(yplot + 4)
                For xCount = x1 To x2
                    For yCount = y1 To y2
                        ' Blue tells the height marker apart from the red weight marker drawn just
                        ' before it at the same x.
                        If xplot > 0 And yplot > 0 Then chartPic.SetPixel(xCount, yCount, Color.Blue)
                    Next
                Next
                If xplot > 0 And yplot > 0 Then chartPic.SetPixel(CInt(xplot), CInt(yplot), Color.White)

                ' increment count to next visit
                visCount = visCount + 1
            End While
            Return chartPic
        ElseIf currentGraphType = TypeofGraph.StatureForAge And currentPatientSex = Sex.Female Then

            ' Same two-marker pattern as the boys' stature branch, using the girls' weight, height
            ' and age mappings.
            While visCount < visitRecords.Count
                Dim row As PatientData = CType(visitRecords.Item(visCount), PatientData)
                'Figure out the X pos.
                age = AgeMonths(row.VisitDate)

                ' female stature for weight
                yplot = Me.CalcGirlsStatureWeightYpixel(row.Weight)
                xplot = Me.CalcGirlsStatureXpixel(age) ' calculation for X point on graph


                ' change the x and y values to create a grid around the plotted point

                x1 = CInt(xplot - 4)
                y1 = CInt(yplot - 4)
                x2 = CInt(xplot + 4)
                y2 = CInt(yplot + 4)
                For xCount = x1 To x2
                    For yCount = y1 To y2
                        If xplot > 0 And yplot > 0 Then chartPic.SetPixel(xCount, yCount, Color.Red)
                    Next
                Next
                If xplot > 0 And yplot > 0 Then chartPic.SetPixel(CInt(xplot), CInt(yplot), Color.White) ' this is the central point that was plotted on the graph. everything else is just a color outline


                row = CType(visitRecords.Item(visCount), PatientData)
                ' female stature for height
                age = AgeMonths(row.VisitDate)
                'calculation to determine Y point on chart
                yplot = Me.CalcGirlsStatureHeightYpixel(row.Height)

                ' Weight and height share this x because both come from the same visit date.
                xplot = Me.CalcGirlsStatureXpixel(age) ' calculation for X point on graph

                x1 = CInt(xplot - 4)
                y1 = CInt(yplot - 4)
                x2 = CInt(xplot + 4)
                y2 = CInt(yplot + 4)
                For xCount = x1 To x2
                    For yCount = y1 To y2
                        If xplot > 0 And yplot > 0 Then chartPic.SetPixel(xCount, yCount, Color.Blue)
                    Next
                Next
                If xplot > 0 And yplot > 0 Then chartPic.SetPixel(CInt(xplot), CInt(yplot), Color.White) ' this is the central point that was plotted on the graph. everything else is just a color

                'increment count to next visit
                visCount = visCount + 1
            End While
            Return chartPic
        Else
            g.Dispose()

        End If
    End Function

    ''' <summary>
    ''' Returns the Validate code when it is negative. Otherwise yourChart gets the drawn chart and 0 is returned.
    ''' </summary>
    Public Function developerChart(ByRef yourChart As Image) As Integer
        ' Validate runs first, so no chart is drawn with an unset property, a missing birth date,
        ' no visits or an age past 240 months.
        Dim validationCode As Integer = Validate()
        If validationCode < 0 Then
            Return validationCode
        End If
        ' On success the result is never assigned, so the function returns 0. On failure the early
        ' return leaves yourChart as the caller passed it.
        yourChart = CreateChart()

    End Function

    ''' <summary>
    ''' Does not call Validate first. Each call returns a new bitmap, so a later call leaves the
    ''' one the caller already holds as it was.
    ''' </summary>
    Public Function DisplayImage() As Bitmap
        ' Without Validate, visits past 240 months still reach the mappings: on BMI charts ages
        ' from 241 to 252 months are plotted and later ones skipped, while on stature charts every
        ' later age is pinned to the last column.
        Return CreateChart()
    End Function

End Class
