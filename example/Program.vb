Option Strict On
Option Explicit On

' Draws one chart for a sample patient: GrowthChartsExample.exe Male|Female BMIForAge|StatureForAge out.png
Module Program

    Function Main(args As String()) As Integer
        Dim charts As New GrowthCharts With {
            .PatientName = "Sample Patient",
            .PatientBirthDate = New DateTime(2012, 3, 10),
            .PatientSex = DirectCast([Enum].Parse(GetType(GrowthCharts.Sex), args(0)), GrowthCharts.Sex),
            .GraphChoice = DirectCast([Enum].Parse(GetType(GrowthCharts.TypeofGraph), args(1)), GrowthCharts.TypeofGraph),
            .UnitsOfMeasure = GrowthCharts.Units.English,
            .TypeOfPatient = GrowthCharts.PatientType.Adolescent}
        ' A BMI of 0 lets the library compute it from weight (lb) and height (in).
        charts.AddVisitData(New DateTime(2016, 4, 2), 0, 41, 36)
        charts.AddVisitData(New DateTime(2019, 5, 20), 0, 49, 55)
        charts.AddVisitData(New DateTime(2022, 6, 15), 0, 56.5, 80)
        charts.AddVisitData(New DateTime(2025, 9, 1), 0, 62.25, 108)

        Dim chart As Image = Nothing
        Dim code As Integer = charts.developerChart(chart)
        Console.WriteLine("developerChart returned " & code)
        If code = 0 Then chart.Save(args(2), Imaging.ImageFormat.Png)
        Return code
    End Function

End Module
