''' <summary>
''' One label class of a layer. GetJson writes it in the labelingInfo form of Esri's web map
''' specification, which LabelDefinition.FromJson reads.
''' </summary>
Public Class LabelClassInfo
    ''' <summary>
    ''' The geometry type of the labelled graphics; both callers label points, which is the placement GetJson writes.
    ''' </summary>
    Public Sub New(ByVal geometrieTyp As Esri.ArcGISRuntime.Geometry.GeometryType)
    End Sub

    Public Property LabelPosition As LabelPosition
    Public Property ArcadeExpression As String
    ''' <summary>
    ''' 0 places no scale limit.
    ''' </summary>
    Public Property MinScale As Double
    Public Property MaxScale As Double
    Public Property Priority As Integer
    Public Property RemoveDuplicateLabels As DuplicateLabels
    Public Property StackLabel As Boolean
    Public Property Symbol As Esri.ArcGISRuntime.Symbology.TextSymbol
    Public Property AllowOverlapOfFeatureBoundary As AllowOverlapOfFeatureBoundary
    Public Property AllowOverrun As Boolean

    ''' <summary>
    ''' The enum members are spelt as their JSON values. Numbers are written with a decimal point
    ''' whatever the culture.
    ''' </summary>
    Public Function GetJson() As String
        Dim ausdruck As String = ArcadeExpression.Replace("\", "\\").Replace("""", "\""")

        Return String.Format(System.Globalization.CultureInfo.InvariantCulture,
            "{{""labelExpressionInfo"":{{""expression"":""{0}""}},""labelPlacement"":""{1}""," &
            """deconflictionStrategy"":""{2}"",""minScale"":{3},""maxScale"":{4},""priority"":{5}," &
            """removeDuplicates"":""{6}"",""allowOverlapOfFeatureBoundary"":""{7}""," &
            """stackLabel"":{8},""allowOverrun"":{9},""symbol"":{10}}}",
            ausdruck, "esriServerPointLabelPlacementAboveCenter", LabelPosition.ToString(), MinScale, MaxScale, Priority,
            RemoveDuplicateLabels.ToString(), AllowOverlapOfFeatureBoundary.ToString(),
            If(StackLabel, "true", "false"), If(AllowOverrun, "true", "false"), Symbol.ToJson())
    End Function
End Class

''' <summary>
''' How a label moves to avoid other labels and symbols (deconflictionStrategy).
''' </summary>
Public Enum LabelPosition
    dynamic
End Enum

''' <summary>
''' Which nearby labels with the same text are removed (removeDuplicates).
''' </summary>
Public Enum DuplicateLabels
    none
    featureType
End Enum

''' <summary>
''' Whether other labels may overlap the feature's edge (allowOverlapOfFeatureBoundary).
''' </summary>
Public Enum AllowOverlapOfFeatureBoundary
    avoid
End Enum
