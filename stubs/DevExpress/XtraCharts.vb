' Stand-in for DevExpress.XtraCharts: the chart kinds and styles the help desk names.
Namespace DevExpress.XtraCharts

    Public Enum ViewType
        Bar
        SideBySideBar
        StackedBar
        FullStackedBar
        Pie
        Doughnut
        Point
        Line
        StepLine
        Spline
        Area
        StackedArea
        FullStackedArea
        SplineArea
        StackedSplineArea
        FullStackedSplineArea
        Stock
        CandleStick
        RangeBar
        SideBySideRangeBar
        Gantt
        SideBySideGantt
        PolarPoint
        PolarLine
        PolarArea
        RadarPoint
        RadarLine
        RadarArea
        ManhattanBar
        StackedBar3D
        FullStackedBar3D
        Pie3D
        Doughnut3D
        Line3D
        StepLine3D
        Area3D
        StackedArea3D
        FullStackedArea3D
        Spline3D
        SplineArea3D
        StackedSplineArea3D
        FullStackedSplineArea3D
    End Enum

    Public Enum DashStyle
        Empty
        Solid
        Dash
        Dot
        DashDot
        DashDotDot
    End Enum

    Public Enum MarkerKind
        Square
        Diamond
        Triangle
        InvertedTriangle
        Circle
        Plus
        Cross
        Star
    End Enum

End Namespace

Namespace DevExpress.XtraCharts.Printing

    Public Enum PrintSizeMode
        None
        Stretch
        Zoom
    End Enum

End Namespace
