Option Strict On
Option Explicit On

''' <summary>
''' Each test checks exact pixel positions on the rendered chart image, so any change to the chart
''' layout or scale moves the expected coordinates below.
''' </summary>
Public Class GrowthChartsTests

    ''' <summary>
    ''' Every test patient shares this birth date, so a visit's age in months, and hence its x
    ''' pixel, depends only on the visit date.
    ''' </summary>
    Private Shared ReadOnly Born As New DateTime(2010, 1, 1)
    ' 120 months after Born: x 544 / 547 on the boys' / girls' BMI charts, 645 / 556 on the stature charts.
    Private Shared ReadOnly TenYears As New DateTime(2020, 1, 1)

    ''' <summary>
    ''' Fills in name, sex, units, patient type, graph and birth date, which Validate checks before
    ''' drawing; tests start from this and then remove or change one field.
    ''' </summary>
    Private Shared Function Patient(sex As GrowthCharts.Sex, graph As GrowthCharts.TypeofGraph) As GrowthCharts
        Return New GrowthCharts With {.PatientName = "Test Child", .PatientSex = sex, .UnitsOfMeasure = GrowthCharts.Units.English,
            .TypeOfPatient = GrowthCharts.PatientType.Adolescent, .GraphChoice = graph, .PatientBirthDate = Born}
    End Function

    ''' <summary>
    ''' Compares ARGB integers because Color equality also compares names, and a pixel read back
    ''' never equals a named colour such as Color.Red.
    ''' </summary>
    Private Shared Sub AssertColor(expected As Color, chart As Bitmap, x As Integer, y As Integer)
        Assert.Equal(expected.ToArgb(), chart.GetPixel(x, y).ToArgb())
    End Sub

    ''' <summary>Asserts that the 9 by 9 marker centred on (x, y) is colour with a white centre pixel.</summary>
    Private Shared Sub AssertMarker(color As Color, chart As Bitmap, x As Integer, y As Integer)
        AssertColor(Color.White, chart, x, y)
        AssertColor(color, chart, x - 4, y - 4)
        AssertColor(color, chart, x + 4, y + 4)
        ' The pixel one past the marker's right edge must be background white, so a marker drawn
        ' wider or shifted right fails here.
        AssertColor(Color.White, chart, x + 5, y)
    End Sub

    ''' <summary>True when some pixel in the rectangle is dark, as the header text is.</summary>
    Private Shared Function HasText(chart As Bitmap, x As Integer, y As Integer, width As Integer, height As Integer) As Boolean
        ' Both ranges are inclusive, so (width + 1) by (height + 1) pixels are scanned.
        For i = x To x + width
            For j = y To y + height
                If chart.GetPixel(i, j).GetBrightness() < 0.5 Then Return True
            Next
        Next
        Return False
    End Function

    ''' <summary>The middle row of the pixels of the given colour in column x.</summary>
    Private Shared Function MarkerY(chart As Bitmap, x As Integer, color As Color) As Double
        ' Scans the whole column, so a line or second marker of the same exact colour in that
        ' column would widen the range and move the midpoint.
        Dim rows = Enumerable.Range(0, chart.Height).Where(Function(y) chart.GetPixel(x, y).ToArgb() = color.ToArgb()).ToList()
        Assert.NotEmpty(rows)
        ' For example, matching rows 980 to 988 give 984.
        Return (rows.Min() + rows.Max()) / 2
    End Function

    <Fact>
    Public Sub BoysBmiChartGetsHeaderAndMarkers()
        Dim p = Patient(GrowthCharts.Sex.Male, GrowthCharts.TypeofGraph.BMIForAge)
        ' 30 months old with BMI 17 lands at x 202, y 1071.
        p.AddVisitData(New DateTime(2012, 7, 1), 17, 36, 31)
        p.AddVisitData(TenYears, 20, 55, 86)
        ' Under 24 months is off the chart: that visit is left out and the others still drawn.
        p.AddVisitData(New DateTime(2011, 1, 1), 17, 30, 22)
        Dim chart = p.DisplayImage()
        AssertMarker(Color.Red, chart, 202, 1071)
        AssertMarker(Color.Red, chart, 544, 937)
        Assert.True(HasText(chart, 100, 25, 150, 45))
    End Sub

    <Fact>
    Public Sub GirlsBmiChartGetsHeaderAndMarkers()
        Dim p = Patient(GrowthCharts.Sex.Female, GrowthCharts.TypeofGraph.BMIForAge)
        p.AddVisitData(TenYears, 20, 55, 86)
        Dim chart = p.DisplayImage()
        ' The same age and BMI as the boys' test sit one pixel over and down on the girls' chart.
        AssertMarker(Color.Red, chart, 547, 938)
        Assert.True(HasText(chart, 100, 25, 150, 45))
    End Sub

    <Fact>
    Public Sub BoysStatureChartGetsHeaderAndWeightAndHeightMarkers()
        Dim p = Patient(GrowthCharts.Sex.Male, GrowthCharts.TypeofGraph.StatureForAge)
        ' On the stature chart, red marks weight (100 lb) and blue marks height (50 in).
        p.AddVisitData(TenYears, 0, 50, 100)
        Dim chart = p.DisplayImage()
        AssertMarker(Color.Red, chart, 645, 1285)
        AssertMarker(Color.Blue, chart, 645, 856)
        ' The header sits at a different place on each stature chart than on the BMI charts.
        Assert.True(HasText(chart, 825, 100, 150, 45))
    End Sub

    <Fact>
    Public Sub GirlsStatureChartGetsHeaderAndWeightAndHeightMarkers()
        Dim p = Patient(GrowthCharts.Sex.Female, GrowthCharts.TypeofGraph.StatureForAge)
        p.AddVisitData(TenYears, 0, 50, 100)
        ' A height of 0 has no place on the chart: it is left out, not a failure of the whole chart.
        p.AddVisitData(New DateTime(2021, 1, 1), 0, 0, 90)
        Dim chart = p.DisplayImage()
        AssertMarker(Color.Red, chart, 556, 1111)
        AssertMarker(Color.Blue, chart, 556, 740)
        Assert.True(HasText(chart, 700, 70, 150, 45))
    End Sub

    <Fact>
    Public Sub AddVisitDataComputesBmiGivenAsZero()
        Dim p = Patient(GrowthCharts.Sex.Male, GrowthCharts.TypeofGraph.BMIForAge)
        ' 100 lb at 60 in is BMI 19.53, which the boys' chart puts at y 958.
        p.AddVisitData(TenYears, 0, 60, 100)
        AssertMarker(Color.Red, p.DisplayImage(), 544, 958)
        ' The same visit in kilograms and centimetres.
        p = Patient(GrowthCharts.Sex.Male, GrowthCharts.TypeofGraph.BMIForAge)
        p.UnitsOfMeasure = GrowthCharts.Units.Metric
        ' 152.4 cm is 60 in and 45.36 kg is about 100 lb, so both give BMI 19.53 and the same
        ' pixel.
        p.AddVisitData(TenYears, 0, 152.4, 45.36)
        AssertMarker(Color.Red, p.DisplayImage(), 544, 958)
    End Sub

    <Fact>
    Public Sub DeveloperChartHandsOverTheChartOnlyWhenValid()
        Dim p = Patient(GrowthCharts.Sex.Female, GrowthCharts.TypeofGraph.BMIForAge)
        Dim chart As Image = Nothing
        ' With no visits the result is -6 and the output argument stays Nothing.
        Assert.Equal(-6, p.developerChart(chart))
        Assert.Null(chart)
        p.AddVisitData(TenYears, 20, 55, 86)
        Assert.Equal(0, p.developerChart(chart))
        AssertMarker(Color.Red, DirectCast(chart, Bitmap), 547, 938)
    End Sub

    <Fact>
    Public Sub ValidateReturnsTheCodeOfTheFirstGap()
        ' A bare instance with none of the patient fields set returns -1 even though a visit
        ' exists.
        Dim p As New GrowthCharts()
        p.AddVisitData(TenYears, 20, 55, 86)
        Assert.Equal(-1, p.Validate())
        p = Patient(GrowthCharts.Sex.Male, GrowthCharts.TypeofGraph.BMIForAge)
        ' Nothing on a DateTime property sets DateTime.MinValue, which gives -5.
        p.PatientBirthDate = Nothing
        p.AddVisitData(TenYears, 20, 55, 86)
        Assert.Equal(-5, p.Validate())
        p = Patient(GrowthCharts.Sex.Male, GrowthCharts.TypeofGraph.BMIForAge)
        Assert.Equal(-6, p.Validate())
        p.AddVisitData(TenYears, 20, 55, 86)
        Assert.Equal(0, p.Validate())
        p.PatientBirthDate = New DateTime(2000, 1, 15)
        ' With birth in January 2000, this visit is about 25 years 4 months after birth and the
        ' result becomes -7.
        p.AddVisitData(New DateTime(2025, 6, 1), 20, 70, 140)
        Assert.Equal(-7, p.Validate())
    End Sub

    <Fact>
    Public Sub StatureValuesBetweenAnchorsLandBetweenTheirPixels()
        Dim boys = Patient(GrowthCharts.Sex.Male, GrowthCharts.TypeofGraph.StatureForAge)
        boys.AddVisitData(TenYears, 0, 44.5, 19.5)
        Dim chart = boys.DisplayImage()
        Assert.InRange(MarkerY(chart, 643, Color.Blue), 973, 996)
        Assert.InRange(MarkerY(chart, 643, Color.Red), 1623, 1651)
        Dim girls = Patient(GrowthCharts.Sex.Female, GrowthCharts.TypeofGraph.StatureForAge)
        girls.AddVisitData(TenYears, 0, 30.5, 19.5)
        chart = girls.DisplayImage()
        Assert.InRange(MarkerY(chart, 554, Color.Blue), 1126, 1147)
        Assert.InRange(MarkerY(chart, 554, Color.Red), 1403, 1428)
    End Sub

End Class
