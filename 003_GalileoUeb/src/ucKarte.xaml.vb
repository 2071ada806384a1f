' Shows survey points and measurement runs from a handover XML file on an ArcGIS Runtime map
' inside a WPF user control, over a WMS layer when the file names a service. The constructor reads
' the file named by the first command-line argument and fills the gravPunkte and gravDAT fields.
' It then builds the map through Initialize and PrepareMap and draws a point overlay, one label
' overlay per listed attribute, and a line overlay of arrows between consecutively measured
' points. Point and line geometry is read in spatialRefStart and projected into spatialRefZiel,
' which Initialize takes from the first usable CRS of the first WMS layer. ErstellLinienSymbole
' fills polyLinienListe, from which the navigation handler redraws the arrows at the current
' scale, and polyLinienfurshp, which the shape export writes out; a WinForms context menu built in
' PrepareMap toggles overlays and labels and starts printing, image export and shapefile export.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports Esri.ArcGISRuntime
Imports Esri.ArcGISRuntime.Data
Imports Esri.ArcGISRuntime.Geometry
Imports Esri.ArcGISRuntime.Mapping
Imports Esri.ArcGISRuntime.Symbology
Imports Esri.ArcGISRuntime.UI
Imports Esri.ArcGISRuntime.UI.Controls
Imports Galileo
Imports ShapeEditor_CS


''' <summary>
''' This map viewer is a user control, it can be call in the xaml file for a wpf. This can also be instanced via code and added to form with a host control
''' </summary>
Partial Public Class ucKarte
    ''' <summary>
    ''' Point list from the handover file; together with gravDAT it must be set for the constructor
    ''' to draw any overlay, and every symbol, label and export method iterates its punkte.
    ''' </summary>
    Private gravPunkte As clsGravPunktdateiUebergabe
    ''' <summary>
    ''' Runs, devices, measurements and readings from the handover file; lines, the per-point run
    ''' text and the shape points are all derived from walking this tree.
    ''' </summary>
    Private gravDAT As clsGravdateiUebergabe
    Private variante As String
    ''' <summary>
    ''' Handover WMS address; a non-empty value makes the constructor load the service, and the
    ''' transparency slider only acts when it is non-empty.
    ''' </summary>
    Private wmsDienst As String
    ''' <summary>
    ''' Attribute names from the handover file; AddPointLayer creates one label overlay per entry,
    ''' using the entry both as overlay id and as the Arcade field name.
    ''' </summary>
    Private attribute As List(Of String)
    Private titelName As String
    ''' <summary>
    ''' When 0, the Schwerewertklaffung attribute is left blank and shape points get M = 0 for every
    ''' point, regardless of the point's ap value.
    ''' </summary>
    Private artAusgl As Integer
    ''' <summary>
    ''' Replaced by a fresh source at the start of each overlay build; overlays are added to the
    ''' view only while its token is not cancelled.
    ''' </summary>
    Private cts As CancellationTokenSource
    ''' <summary>
    ''' Reference in which the handover longitude and latitude values are read before being
    ''' projected into spatialRefZiel.
    ''' </summary>
    Private spatialRefStart As New SpatialReference(4258)
    ''' <summary>
    ''' Target reference of the map and of all projected geometry; set by Initialize and replaced
    ''' when a new entry is chosen in lbEPSG.
    ''' </summary>
    Private spatialRefZiel As SpatialReference
    ''' <summary>
    ''' The map currently shown; rebuilt on layer or CRS changes, and its operational layer 0 is the
    ''' WMS layer whose opacity the slider sets.
    ''' </summary>
    Private startMap As Esri.ArcGISRuntime.Mapping.Map


    ''' <summary>
    ''' WMS address kept for the list box handlers, which rebuild the WMS layer from it.
    ''' </summary>
    Private _wmsDienst As String
    Private _attribute As List(Of String)
    Private _grafPunkte As ClsGravPunktdatei
    Private _grafDat As clsGravdatei
    Private _variante As String
    ''' <summary>
    ''' Built in PrepareMap from the menu items below in declaration order, so an item's position is
    ''' its index: index 4 is the Schwerewertklaffung entry that Initialize disables.
    ''' </summary>
    Private kontextMenu As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' Shortened arrow segments, one per drawn run step, recreated by each ErstellLinienSymbole
    ''' call and read by NrwMapView_ScaleChanged to redraw the arrows.
    ''' </summary>
    Private polyLinienListe As List(Of Polyline)
    ''' <summary>
    ''' Full, unshortened run segments in spatialRefZiel; ErstellLinienSymbole only appends to this
    ''' list, and the shape export writes one line record per part.
    ''' </summary>
    Private polyLinienfurshp As New List(Of Polyline)


    Public Property Titel As String
    ''' <summary>
    ''' Menu entries; their Checked state mirrors the visibility of the overlay they toggle, and
    ''' titelDisplay decides whether the viewpoint handler draws the title.
    ''' </summary>
    Private titelDisplay As New System.Windows.Forms.ToolStripMenuItem("Titel")
    Private punktdarstellung As New System.Windows.Forms.ToolStripMenuItem("Punktdarstellung")
    Private punktkennzeichen As New System.Windows.Forms.ToolStripMenuItem("Punktkennzeichen")
    Private punktname As New System.Windows.Forms.ToolStripMenuItem("Punktname")
    Private schwerewertklaffung As New System.Windows.Forms.ToolStripMenuItem("Schwerewertklaffung")
    Private messfahrtdarstellung As New System.Windows.Forms.ToolStripMenuItem("Messfahrtdarstellung")
    Private drucken As New System.Windows.Forms.ToolStripMenuItem("Drucken")
    Private grafik As New System.Windows.Forms.ToolStripMenuItem("Grafik in Datei")
    Private shape As New System.Windows.Forms.ToolStripMenuItem("Shape")

    ''' <summary>
    ''' The constructor for the UC class, here you have the ability to initialize the user control.
    ''' </summary>
    Public Sub New()
        ' Sets the runtime license first, before InitializeComponent creates the map view.
        Esri.ArcGISRuntime.ArcGISRuntimeEnvironment.SetLicense("runtimelite,1000,CLIENT_ID_PLACEHOLDER,none,LICENSE_KEY_PLACEHOLDER")

        ' This call is required by the designer.
        InitializeComponent()

        'Commandline arguement lesen
        Try
            ' Index 0 holds the executable path, so the handover file, when given, is at index 1;
            ' with no argument no map is initialized and no layer is drawn.
            Dim commandline() As String = Environment.GetCommandLineArgs

            If commandline.Length > 1 Then

                Dim strdatei As String

                strdatei = commandline(1)
                ' When the named file does not exist, Initialize runs with variante and wmsDienst
                ' still Nothing; any exception it raises ends in the catch below, which shows its
                ' message.
                If File.Exists(strdatei) Then
                    Dim xmlSerializer As XmlSerializer
                    ' The handover file is an XML serialization of clsUebergabe; Deserialize
                    ' returns Object, which is assigned to the typed variable under late binding.
                    xmlSerializer = New XmlSerializer(GetType(clsUebergabe))

                    Using sr As StreamReader = New StreamReader(strdatei)
                        Dim UebergabeDaten As clsUebergabe
                        UebergabeDaten = xmlSerializer.Deserialize(sr)
                        gravDAT = UebergabeDaten.gravDatei
                        gravPunkte = UebergabeDaten.gravPunkte
                        variante = UebergabeDaten.variante
                        wmsDienst = UebergabeDaten.wmsAdresse
                        attribute = UebergabeDaten.attribute
                        titelName = UebergabeDaten.titel
                        artAusgl = UebergabeDaten.artAusgl
                        ' In VB a Nothing string compares equal to "", so both a missing and an
                        ' empty address choose the overload that builds a plain map without WMS.
                        If wmsDienst <> "" Then
                            Initialize(variante, wmsDienst)
                        Else
                            Initialize(variante)
                        End If


                    End Using
                Else
                    Initialize(variante, wmsDienst)
                End If
            End If
        Catch ex As Exception
            ' Read or initialization errors are only shown; construction continues, and the layer
            ' check below then decides whether anything is drawn.
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
        ' These run after the try block, when the handover file was loaded.
        If gravPunkte IsNot Nothing AndAlso gravDAT IsNot Nothing Then
            ' The map view must already hold a map, because AddPointLayer centers the viewpoint;
            ' AddLineLayer then fills polyLinienListe and polyLinienfurshp, which the navigation
            ' handler and the shape export read.
            AddPointLayer()
            AddLineLayer()
        End If
    End Sub

    ''' <summary>
    ''' The initialize function is used to create a map with all the important function and values. 
    ''' </summary>
    ''' <param name="varianteName">The variante is used to hide specific buttons.</param>
    ''' <param name="dienstAdresse">The WMS address is used to create a wmsLayer for the map.</param>
    ''' <remarks></remarks>
    Private Sub Initialize(ByVal varianteName As String, ByVal dienstAdresse As String)
        '2170 ESRI
        '4258 WGS84


        Me._wmsDienst = dienstAdresse
        ' The variant name decides which menu entry gets disabled at the end of this method.
        Me._variante = varianteName

        ' Names of the capabilities' Layer elements after the first; an empty list, as after a
        ' failed request, makes the _wmsLayerID(0) access below throw, and the constructor reports
        ' that exception.
        Dim _wmsLayerID As List(Of String) = Me.GetLayerName(dienstAdresse)

        If _wmsLayerID.Count > 0 Then
            For Each layer In _wmsLayerID
                ' The list box shows every layer name; choosing one raises
                ' lbLayer_SelectionChanged, which rebuilds the map with that layer.
                lbLayer.Items.Add(layer)
            Next

        End If

        'Add WMS layers to mapview
        Dim layerWMS As WmsLayer = New WmsLayer(New Uri(dienstAdresse), {_wmsLayerID(0)})

        ' Only CRS codes listed directly under the first layer that SpatialReference accepts end
        ' up in lbEPSG, in capabilities order.
        AddEpsgToListbox(GetEPSG(_wmsDienst, _wmsLayerID(0)), lbEPSG)
        ' The first usable CRS of the first layer becomes the target reference, and all points
        ' and runs are projected into it.
        Me.spatialRefZiel = New SpatialReference(Integer.Parse(lbEPSG.Items.Item(0).ToString))
        ' The map is created in the target reference before PrepareMap, because PrepareMap assigns
        ' startMap to the view and centers it in spatialRefZiel.
        startMap = New Esri.ArcGISRuntime.Mapping.Map(spatialRefZiel)

        ' PrepareMap builds kontextMenu, so the item access further down must come after this
        ' call.
        PrepareMap()
        ' Start opacity of the WMS layer; the transparency slider later overwrites the opacity of
        ' operational layer 0, which is this layer.
        layerWMS.Opacity = 0.7
        startMap.OperationalLayers.Add(layerWMS)

        If varianteName = "Verfahrensgrafik" Then
            ' Index 4 is the Schwerewertklaffung entry, so this variant cannot toggle the
            ' Schwerewertklaffung labels.
            kontextMenu.Items.Item(4).Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' This method is used to initialize the map but it will only create a standart map with no WMS.
    ''' </summary>
    ''' <param name="varianteName">The variante is used to hide specific buttons.</param>
    ''' <remarks></remarks>
    Private Sub Initialize(ByVal varianteName As String)
        '2170 ESRI
        '4258 WGS84
        '31466 GausKrÃ¼ger
        Me.spatialRefZiel = New SpatialReference(4258)
        ' Without a service the map uses the same reference as the handover coordinates, so
        ' projecting points into spatialRefZiel leaves their coordinates in that same reference.
        startMap = New Esri.ArcGISRuntime.Mapping.Map(spatialRefZiel)

        PrepareMap()
        ' Stored after PrepareMap here, while the WMS overload stores it first; PrepareMap does
        ' not read it.
        _variante = varianteName

        If varianteName = "Verfahrensgrafik" Then
            ' Same menu index rule as in the WMS overload: entry 4 is Schwerewertklaffung.
            kontextMenu.Items.Item(4).Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' With this method you can export the created point and line symbols to an shape file.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Shape_Erstellen_Click(sender As Object, e As EventArgs)
        ' The chosen path minus its extension becomes the base name passed to the point export
        ' and, with "line" appended, to the line export.
        Dim auswahlPfad As String = ""
        Dim speicherDialog As New System.Windows.Forms.SaveFileDialog()
        speicherDialog.Filter = "ESRI-Shapedatei (*.shp)|.shp"
        ' titelName is treated as a path: everything after the last backslash is kept; without a
        ' backslash LastIndexOf gives -1, so the whole string is kept.
        Dim titelShape As String = titelName.Substring(titelName.LastIndexOf("\") + 1)
        ' Drops the last four characters as an extension, e.g. "C:\daten\netz.dat" gives
        ' "netz.dat" and then "netz"; a name shorter than four characters makes Remove throw.
        titelShape = titelShape.Remove(titelShape.Length() - 4)
        speicherDialog.FileName = titelShape
        If speicherDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            auswahlPfad = speicherDialog.FileName
            ' Strips the four-character ".shp" suffix from the chosen name, e.g. "D:\out\netz.shp"
            ' gives "D:\out\netz".
            auswahlPfad = auswahlPfad.Substring(0, auswahlPfad.Length() - 4)
            Dim shapePunkte As New List(Of ShapePunkt)
            Dim labelList As New List(Of List(Of String))

            'Erstellt einen Shape-Export für die Punkte
            '1. Erstelle den Inhalt für die zu exportierende Shape-Datei
            For Each Fahrt As clsGravFahrtUebergabe In gravDAT.fahrten

                ' One shape point is written per reading and matching point, so a point read three
                ' times appears as three shape points, each with its own attribute row.
                For Each clsgeraet As clsGravGerartUebergabe In Fahrt.geraete
                    For Each clsmessung As clsGravMessungUebergabe In clsgeraet.messungen
                        For Each clsAblessung As clsGravAblessungUebergabe In clsmessung.ablessungen
                            For Each Punkt As clsGravPunkt In gravPunkte.punkte

                                ' Points are matched by comparing their pkz with the indexP of the
                                ' reading, not of the measurement.
                                If Punkt.pkz = clsAblessung.indexP Then
                                    Dim labelAttribute As New List(Of String)

                                    ' Row layout per shape point: pkz, name, gravity value with
                                    ' three decimals, reading time, run date; rows and points
                                    ' share the same index.
                                    labelAttribute.Add(Punkt.pkz)
                                    labelAttribute.Add(Punkt.name)
                                    labelAttribute.Add(Punkt.schwere.ToString("0.000"))
                                    labelAttribute.Add(clsAblessung.uhrzeitHMS)
                                    labelAttribute.Add(Fahrt.datum)

                                    labelList.Add(labelAttribute)

                                    Dim punktentwurf As MapPoint
                                    ' The M value carries the klaffung only for points with ap
                                    ' other than "0" and when artAusgl is non-zero; otherwise M is
                                    ' 0.0.
                                    If Punkt.ap = "0" Or artAusgl = 0 Then
                                        ' Longitude becomes X and latitude Y, read through
                                        ' Koordinate so that a comma or a point decimal separator
                                        ' both parse.
                                        punktentwurf = MapPoint.CreateWithM(Koordinate(Punkt.laenge), Koordinate(Punkt.breite), Punkt.hoehe, 0.0, spatialRefStart)
                                    Else
                                        punktentwurf = MapPoint.CreateWithM(Koordinate(Punkt.laenge), Koordinate(Punkt.breite), Punkt.hoehe, Punkt.klaffung, spatialRefStart)
                                    End If


                                    ' Shape coordinates are written in the map's target reference,
                                    ' whose WKID is passed to the exporter below.
                                    Dim projektPunkt As MapPoint = GeometryEngine.Project(punktentwurf, spatialRefZiel)

                                    shapePunkte.Add(New ShapePunkt(projektPunkt.X, projektPunkt.Y, projektPunkt.Z, projektPunkt.M))
                                End If
                            Next

                        Next
                    Next
                Next
            Next

            ' The point file is written at the base path with the attribute rows and the target
            ' WKID.
            Dim shapePunkteInhalt As New ShapeDateiInhalt(auswahlPfad, shapePunkte, New ShapeAttribute(labelList), spatialRefZiel.Wkid)
            Dim shapePunkteExport As New ShapeDateiPunkteZExport(shapePunkteInhalt)
            shapePunkteExport.ErstelleShapeDatei()

            'Erstellt einen Shape-Export für die Polyline
            '1. Erstelle den Inhalt für die zu exportierende Shape-Datei

            Dim labelAnzahlListeLine As New List(Of List(Of String))
            ' One attribute row per stored segment, holding only its index as text; each segment
            ' has a single part, so rows and line records correspond one to one.
            For i As Integer = 0 To polyLinienfurshp.Count - 1
                Dim labelattribute As New List(Of String)
                labelattribute.Add(i.ToString)
                labelAnzahlListeLine.Add(labelattribute)
            Next

            Dim shapeLine As New List(Of ShapePolyLinie)

            ' Segments come from polyLinienfurshp, so nothing is exported as lines until
            ' ErstellLinienSymbole has run.
            For Each teilLine As Polyline In polyLinienfurshp
                For Each partLine As ReadOnlyPart In teilLine.Parts
                    Dim punktListe As New List(Of ShapePunkt)
                    For Each punkt As MapPoint In partLine.Points
                        punktListe.Add(New ShapePunkt(punkt.X, punkt.Y))
                    Next
                    ' Each part becomes one shape polyline whose part array starts at point 0;
                    ' only X and Y are taken from the points.
                    shapeLine.Add(New ShapePolyLinie(punktListe, New Integer() {0}, 1, 2))
                Next
            Next

            ' The line file uses the base path with "line" appended, e.g. "D:\out\netz" becomes
            ' "D:\out\netzline".
            Dim shapeLinienInhalt As ShapeDateiInhalt = New ShapeDateiInhalt(auswahlPfad + "line", shapeLine, New ShapeAttribute(labelAnzahlListeLine), spatialRefZiel.Wkid)
            Dim shapeLinienExport As ShapeDateiPolyLineExport = New ShapeDateiPolyLineExport(shapeLinienInhalt)
            shapeLinienExport.ErstelleShapeDatei()
            shapeLine.Clear()
        End If
    End Sub


    ''' <summary>
    ''' This method will load all information from the current screen into the buffer and the print dialog is called for printing
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    Private Sub Drucken_Click(sender As Object, e As EventArgs)

        ' The returned bitmap is not kept; PrintPageHandler captures the view again when the page
        ' is printed.
        GetMapImage(nrwMapView)

        Dim dialog As New System.Windows.Forms.PrintDialog()

        Dim printDoc As New PrintDocument
        printDoc.DefaultPageSettings.Color = True
        ' The page content comes entirely from PrintPageHandler, which draws one captured image of
        ' the map view.
        AddHandler printDoc.PrintPage, AddressOf PrintPageHandler
        dialog.Document = printDoc


        If dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            ' Print runs only after the user confirms the dialog, and uses the printer chosen
            ' there through dialog.Document.
            printDoc.Print()

        End If

    End Sub

    ''' <summary>
    ''' Method that specifies how the graphics will be printed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub PrintPageHandler(sender As Object, e As PrintPageEventArgs)
        Dim druckBild As Bitmap
        ' A fresh capture at the moment of printing, in Pbgra32 with four bytes per pixel.
        Dim image As RenderTargetBitmap = Me.GetMapImage(nrwMapView)
        ' A GDI+ bitmap of the same pixel size receives the captured bytes.
        druckBild = New Bitmap(image.PixelWidth, image.PixelHeight, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        ' Four bytes per pixel, e.g. an 800 x 600 capture gives 1,920,000 bytes.
        Dim bData = New Byte(image.PixelWidth * image.PixelHeight * 4 - 1) {}
        ' The stride is one row of pixels, width times four bytes, with no padding.
        image.CopyPixels(bData, image.PixelWidth * 4, 0)
        Dim bmpData As BitmapData = druckBild.LockBits(New Rectangle(0, 0, druckBild.Width, druckBild.Height),
                                       ImageLockMode.WriteOnly, druckBild.PixelFormat)
        ' The bytes are copied unchanged in one block; a 32-bit bitmap row is width times four
        ' bytes, so the layouts line up row by row.
        Marshal.Copy(bData, 0, bmpData.Scan0, bData.Length)
        druckBild.UnlockBits(bmpData)

        ' The image is stretched to the printable area, so its aspect ratio follows the page
        ' rather than the screen.
        e.Graphics.DrawImage(druckBild, e.Graphics.VisibleClipBounds())


        ' Everything fits on one page.
        e.HasMorePages = False


    End Sub

    ''' <summary>
    ''' This method will "copy" the image on the map into a RenderTargetBitmap for later use
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetMapImage(mv As MapView) As RenderTargetBitmap
        ' Transform and layout slot are saved so the view can be put back exactly after rendering.
        Dim origTransform As System.Windows.Media.Transform = mv.LayoutTransform
        Dim origSlot As Rect = System.Windows.Controls.Primitives.LayoutInformation.GetLayoutSlot(mv)

        ' Without the layout transform the view is rendered untransformed at its own size.
        mv.LayoutTransform = Nothing


        ' Measuring and arranging at the origin makes the render start at 0,0 instead of at the
        ' view's position in its parent.
        Dim sz As New System.Windows.Size(mv.ActualWidth, mv.ActualHeight)
        mv.Measure(sz)
        mv.Arrange(New Rect(sz))


        ' At 96 DPI one device-independent unit is one pixel, so the bitmap has the view's actual
        ' size, rounded by CInt.
        Dim rtb As New RenderTargetBitmap(CInt((sz.Width)), CInt((sz.Height)), 96, 96, System.Windows.Media.PixelFormats.Pbgra32)
        rtb.Render(mv)
        ' The original slot and transform are restored so the on-screen layout is unchanged after
        ' the capture.
        mv.Arrange(origSlot)
        mv.LayoutTransform = origTransform


        Return rtb

    End Function

    ''' <summary>
    ''' This method is used to add a new WMS layer to the map but only when the map was already initialized
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <param name="URI"></param>
    ''' <param name="layers"></param>
    ''' <remarks></remarks>
    Public Sub AddWmsLayer(ID As String, URI As String, layers As IEnumerable(Of String))
        ' The layer is added to the map currently in the view, so the view must already hold a
        ' map.
        Dim wmsLayer As WmsLayer = New WmsLayer(New Uri(URI), layers)
        wmsLayer.Id = ID

        'Add WMS layers to mapview
        nrwMapView.Map.OperationalLayers.Add(wmsLayer)
    End Sub

    ''' <summary>
    ''' This only add the point layer with all the point symbols to the map. Here you can also change the style of the displayed point.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AddPointLayer()
        ' A fresh cancellation source guards this build; the overlay is added only if its token
        ' has not been cancelled.
        cts = New CancellationTokenSource()

        If nrwMapView.GraphicsOverlays.Contains(nrwMapView.GraphicsOverlays("Punkte")) Then
            ' The previous point overlay is removed so repeated calls replace it rather than stack
            ' a second one.
            RemoveLayer("Punkte")
        End If

        ' One graphic per point that has both coordinates, with attributes and a red or blue
        ' marker.
        Dim punkteListe As List(Of Graphic) = ErstellGraphicSymbole()

        ' The id "Punkte" is what the menu handlers and RemoveLayer use to find this overlay.
        Dim punktLayer As New GraphicsOverlay With {.Id = "Punkte", .RenderingMode = GraphicsRenderingMode.Static}

        For Each p As Graphic In punkteListe
            punktLayer.Graphics.Add(p)
            If cts.Token.IsCancellationRequested Then
                Exit Sub
            End If
        Next

        ' And evaluates both sides; cts was just created, so only the cancellation state decides.
        If cts IsNot Nothing And Not cts.Token.IsCancellationRequested Then
            nrwMapView.GraphicsOverlays.Add(punktLayer)
            'Setzt den Fokus des Mapview auf das abgesteckte Gebiet
            SetzeViewPointCenter()
            ' Each attribute name gets its own overlay with a second set of the point graphics
            ' labelled by that field; these are added after Punkte, which therefore stays at
            ' overlay index 0 for the tap handler.
            For Each labelAttribute As String In attribute
                nrwMapView.GraphicsOverlays.Add(AddLabelLayer(labelAttribute))
            Next

        End If


    End Sub

    ''' <summary>
    ''' Here you can set the way the labels look on the map and also which text info get displayed
    ''' </summary>
    ''' <param name="attribut"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function AddLabelLayer(ByVal attribut As String) As GraphicsOverlay

        ' Replaces the source created by AddPointLayer with a new one for this overlay.
        cts = New CancellationTokenSource()

        If nrwMapView.GraphicsOverlays.Contains(nrwMapView.GraphicsOverlays(Me.Name)) Then
            RemoveLayer(Me.Name)
        End If

        ' A new set of point graphics is built for each label overlay instead of reusing those of
        ' the Punkte overlay.
        Dim labelListe As List(Of Graphic) = ErstellGraphicSymbole()

        ' The overlay id equals the attribute name, which is how Punktkennzeichen_Click,
        ' Punktname_Click and Schwerewertklaffung_Click find the PKZ, Name and Schwerewertklaffung
        ' overlays.
        Dim punktLabelLayer As New GraphicsOverlay With {.Id = attribut, .RenderingMode = GraphicsRenderingMode.Static}

        For Each p As Graphic In labelListe
            punktLabelLayer.Graphics.Add(p)
            If cts.Token.IsCancellationRequested Then
                Return Nothing
            End If
        Next

        Dim textSymbol As New TextSymbol
        textSymbol.FontFamily = "Arial"
        textSymbol.FontWeight = Esri.ArcGISRuntime.Symbology.FontWeight.Normal
        textSymbol.Size = 15
        textSymbol.HorizontalAlignment = Esri.ArcGISRuntime.Symbology.HorizontalAlignment.Center
        textSymbol.VerticalAlignment = Esri.ArcGISRuntime.Symbology.VerticalAlignment.Bottom
        textSymbol.Color = System.Windows.Media.Colors.Black
        textSymbol.HaloColor = System.Windows.Media.Colors.White
        textSymbol.HaloWidth = 2

        'wenn Label nur bei Punktkoordinaten stehen soll
        Dim LabelPoint As New LabelClassInfo(GeometryType.Point)
        LabelPoint.LabelPosition = LabelPosition.dynamic
        ' The label text is that attribute of each graphic, e.g. attribut "PKZ" gives
        ' "$feature.PKZ", a key filled in ErstellGraphicSymbole.
        LabelPoint.ArcadeExpression = "$feature." & attribut
        ' A scale value of 0 places no scale limit, so labels show at every zoom level.
        LabelPoint.MinScale = 0
        LabelPoint.MaxScale = 0
        LabelPoint.Priority = 30
        ' No duplicate removal, so points with the same value each keep their own label.
        LabelPoint.RemoveDuplicateLabels = DuplicateLabels.none
        LabelPoint.StackLabel = True
        LabelPoint.Symbol = textSymbol
        LabelPoint.AllowOverlapOfFeatureBoundary = AllowOverlapOfFeatureBoundary.avoid
        LabelPoint.AllowOverrun = False

        Try
            ' The label class is turned into JSON and read back as a runtime LabelDefinition.
            Dim LabelDefinitionPoint As LabelDefinition = LabelDefinition.FromJson(LabelPoint.GetJson)
            ' Remove any potentially duplicate definitions before adding a new one
            punktLabelLayer.LabelDefinitions.Remove(LabelDefinitionPoint)
            punktLabelLayer.LabelDefinitions.Add(LabelDefinitionPoint)

        Catch ex As Exception
            ' On failure the overlay is still returned, but without a label definition.
            System.Windows.Forms.MessageBox.Show("Error: " & ex.Message)
        End Try

        Return punktLabelLayer

    End Function

    ''' <summary>
    ''' This method will create the graphics overlay for the line symbol
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AddLineLayer()
        ' Same pattern as AddPointLayer: fresh source, replace the old "Linien" overlay, add the
        ' new one only if not cancelled.
        cts = New CancellationTokenSource()
        If nrwMapView.GraphicsOverlays.Contains(nrwMapView.GraphicsOverlays("Linien")) Then
            RemoveLayer("Linien")
        End If
        ' Building the graphics also refreshes polyLinienListe and appends to polyLinienfurshp as
        ' a side effect.
        Dim linienListe As List(Of Graphic) = ErstellLinienSymbole()

        ' The id "Linien" is what Messfahrtdarstellung_Click and the navigation handler look up.
        Dim LinienLayer As New GraphicsOverlay With {.Id = "Linien", .RenderingMode = GraphicsRenderingMode.Static}

        For Each p As Graphic In linienListe
            LinienLayer.Graphics.Add(p)
            If cts.Token.IsCancellationRequested Then
                Exit Sub
            End If
        Next

        If cts IsNot Nothing And Not cts.Token.IsCancellationRequested Then
            nrwMapView.GraphicsOverlays.Add(LinienLayer)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the "Linien" overlay with the given graphics; NrwMapView_ScaleChanged calls it with
    ''' arrows rebuilt for the current scale.
    ''' </summary>
    Public Sub ErstellLinienLayer(ByVal linienListe As List(Of Graphic))
        cts = New CancellationTokenSource()
        If nrwMapView.GraphicsOverlays.Contains(nrwMapView.GraphicsOverlays("Linien")) Then
            RemoveLayer("Linien")
        End If

        Dim LinienLayer As New GraphicsOverlay With {.Id = "Linien", .RenderingMode = GraphicsRenderingMode.Static}

        For Each p As Graphic In linienListe
            LinienLayer.Graphics.Add(p)
            If cts.Token.IsCancellationRequested Then
                Exit Sub
            End If
        Next

        If cts IsNot Nothing And Not cts.Token.IsCancellationRequested Then
            nrwMapView.GraphicsOverlays.Add(LinienLayer)
        End If
    End Sub

    ''' <summary>
    ''' Chains, per device, the active measurements in order: each located point after the first
    ''' gets an arrow from the previous located point, projected into spatialRefZiel and shortened
    ''' at both ends.
    ''' </summary>
    Public Function ErstellLinienSymbole() As List(Of Graphic)
        ' Recreated on each call so the navigation handler only sees the segments of the latest
        ' build.
        polyLinienListe = New List(Of Polyline)
        Dim xKoord As New List(Of Double)
        Dim yKoord As New List(Of Double)
        Dim zKoord As New List(Of Double)
        Dim mKoord As New List(Of Double)

        Dim symbolListe As List(Of Graphic) = New List(Of Graphic)

        Dim punktListe As New Esri.ArcGISRuntime.Geometry.PointCollection

        'Das Aussehen der Messfahrtverbindung wird festgelegt
        Dim pfeilSymbol As New SimpleLineSymbol(SimpleLineSymbolStyle.Solid, System.Windows.Media.Color.FromRgb(0, 0, 0), 2.0)
        pfeilSymbol.MarkerStyle = SimpleLineSymbolMarkerStyle.Arrow
        pfeilSymbol.MarkerPlacement = SimpleLineSymbolMarkerPlacement.[End]
        Dim lagePunkt As MapPoint
        Dim yVorher As Double
        Dim xVorher As Double

        For Each fahrt As clsGravFahrtUebergabe In gravDAT.fahrten
            For Each geraet As clsGravGerartUebergabe In fahrt.geraete
                ' Reset per device, so a segment never joins measurements of two different
                ' devices.
                Dim first As Boolean = True
                For Each messung As clsGravMessungUebergabe In geraet.messungen
                    ' Measurements with status "0" are skipped and do not move the previous point.
                    If messung.status <> "0" Then
                        Dim punktGefunden As Boolean = False
                        For Each punkt As clsGravPunkt In gravPunkte.punkte
                            ' Every point whose pkz equals the measurement's indexP is processed;
                            ' duplicate pkz entries would each be chained.
                            If messung.indexP = punkt.pkz Then
                                punktGefunden = True
                                Dim y As Double = Koordinate(punkt.breite)
                                Dim x As Double = Koordinate(punkt.laenge)
                                ' The first active measurement of a device only sets the start of
                                ' the chain.
                                If first = True Then
                                    yVorher = y
                                    xVorher = x
                                Else
                                    ' A segment is drawn only when both coordinates differ, e.g.
                                    ' going from (7.1, 50.2) to (7.1, 50.4) keeps x and draws
                                    ' nothing; the previous point is then not moved.
                                    If y <> yVorher And xVorher <> x Then
                                        Dim punktXandY As New MapPoint(xVorher, yVorher, spatialRefStart)
                                        lagePunkt = New MapPoint(x, y, spatialRefStart)
                                        ' Both ends are projected from the handover reference into
                                        ' the map reference before the segment is built.
                                        Dim ProjektPunkt1 As MapPoint = GeometryEngine.Project(punktXandY, spatialRefZiel)
                                        Dim ProjektPunkt2 As MapPoint = GeometryEngine.Project(lagePunkt, spatialRefZiel)
                                        Dim polyLineBuilder As New PolylineBuilder(spatialRefZiel)


                                        polyLineBuilder.AddPoint(ProjektPunkt1)
                                        polyLineBuilder.AddPoint(ProjektPunkt2)
                                        ' The full segment is kept for the shape export.
                                        polyLinienfurshp.Add(polyLineBuilder.ToGeometry)

                                        ' The arrow starts 10 map units after the start and ends
                                        ' 10 units before the end, e.g. a 100-unit segment gives
                                        ' an arrow from 10 to 90.
                                        Dim punktPfeilA As MapPoint = GeometryEngine.CreatePointAlong(polyLineBuilder.ToGeometry, 10)
                                        Dim punktPfeilB As MapPoint = GeometryEngine.CreatePointAlong(polyLineBuilder.ToGeometry, GeometryEngine.Length(polyLineBuilder.ToGeometry) - 10)
                                        Dim polyLineBuilderPfeil As New PolylineBuilder(spatialRefZiel)
                                        polyLineBuilderPfeil.AddPoint(punktPfeilA)
                                        polyLineBuilderPfeil.AddPoint(punktPfeilB)
                                        ' The shortened segment is kept so the navigation handler
                                        ' can shorten it again by a scale-dependent amount.
                                        polyLinienListe.Add(polyLineBuilderPfeil.ToGeometry)
                                        ' Offsetting by 0 keeps the geometry unchanged; the
                                        ' graphic carries the shared arrow symbol.
                                        symbolListe.Add(New Graphic(GeometryEngine.Offset(polyLineBuilderPfeil.ToGeometry, 0, OffsetType.Rounded, 0.0, 0.0), pfeilSymbol))

                                        yVorher = y
                                        xVorher = x
                                    End If

                                End If

                            End If
                        Next
                        ' Cleared after the first active measurement even when no point matched
                        ' it.
                        first = False
                        If punktGefunden = False Then
                            ' Shown once for every active measurement whose indexP matches no
                            ' point.
                            MsgBox("Entwerder fehlen Koordinaten für Punkt: " & messung.indexP & vbCrLf & "oder es sind alle Ablesungen zum Punkt: " & messung.indexP & " deaktiviert (nicht schlimm)")
                        End If
                    End If
                Next
            Next
        Next


        Return symbolListe
    End Function

    Public Sub RemoveLayer(ByVal ID As String)
        ' Looks up the overlay by id and removes it from the view.
        nrwMapView.GraphicsOverlays.Remove(nrwMapView.GraphicsOverlays(ID))
    End Sub

    ''' <summary>
    ''' Builds one marker graphic per point that has both coordinates, with the attributes used by
    ''' labels, the tap handler and the menu toggles.
    ''' </summary>
    Public Function ErstellGraphicSymbole() As List(Of Graphic)
        Dim symbolListe As List(Of Graphic) = New List(Of Graphic)


        Dim punktID As Integer = 0
        For Each punkt As clsGravPunkt In gravPunkte.punkte

            Dim punktSymbol As SimpleMarkerSymbol
            ' Points whose ap equals 0 are drawn red, all others blue, both as 15-pixel circles.
            If punkt.ap = 0 Then
                punktSymbol = New SimpleMarkerSymbol() With {
                                                .Size = 15,
                                                .Style = SimpleMarkerSymbolStyle.Circle,
                                                .Color = System.Windows.Media.Colors.Red
                                                }
            Else
                punktSymbol = New SimpleMarkerSymbol() With {
                                               .Size = 15,
                                               .Style = SimpleMarkerSymbolStyle.Circle,
                                               .Color = System.Windows.Media.Colors.Blue
                                               }
            End If

            ' A Nothing string equals "" in VB, so a point with an empty or missing latitude or
            ' longitude gets no graphic.
            If punkt.breite <> Nothing And punkt.laenge <> Nothing Then
                ' These keys are the names that label overlays and the tap handler read.
                Dim attdictionary As New Dictionary(Of String, Object)
                attdictionary("PKZ") = punkt.pkz
                attdictionary("Name") = punkt.name
                attdictionary("Ostwert") = punkt.laenge
                attdictionary("Nordwert") = punkt.breite
                ' The klaffung is blank when ap is "0" or artAusgl is 0; otherwise it has three
                ' decimals, e.g. 0.0123 gives "0.012".
                If punkt.ap = "0" Or artAusgl = 0 Then
                    attdictionary("Schwerewertklaffung") = ""
                Else
                    attdictionary("Schwerewertklaffung") = punkt.klaffung.ToString("0.000")
                End If


                Dim tempGeraet As New List(Of String)
                Dim tempFahrten As New List(Of String)
                Dim count As Integer = 0

                For Each Fahrt As clsGravFahrtUebergabe In gravDAT.fahrten
                    ' The count is per run and decides whether the run appears in the point's
                    ' text.
                    count = 0
                    For Each geraet As clsGravGerartUebergabe In Fahrt.geraete
                        For Each messung As clsGravMessungUebergabe In geraet.messungen
                            For Each ablessung As clsGravAblessungUebergabe In messung.ablessungen
                                ' Compared with the measurement's indexP, so each reading of a
                                ' matching measurement adds one device line with the reading time.
                                If punkt.pkz = messung.indexP Then
                                    tempGeraet.Add("Gerät: " & geraet.bezeichnung & " " & ablessung.uhrzeitHMS & vbNewLine)

                                    count = count + 1
                                End If
                            Next


                        Next

                    Next

                    ' Only runs with at least one matching reading add a header with name and
                    ' date, a blank line and their device lines; e.g. a run with two readings adds
                    ' four entries.
                    If count <> 0 Then
                        tempFahrten.Add("Bezeichnung: " & Fahrt.bezeichnung & vbNewLine & "Datum: " & Fahrt.datum)
                        tempFahrten.Add(vbNewLine)
                        tempFahrten.AddRange(tempGeraet)
                        tempGeraet.Clear()
                    End If
                Next

                ' All entries are concatenated into the single text shown under "Fahrten" when the
                ' point is tapped.
                Dim fahrtenText As String = ""
                For i As Integer = 0 To tempFahrten.Count - 1
                    fahrtenText = fahrtenText & tempFahrten(i)
                Next
                attdictionary("DatumUndMesszeiten") = fahrtenText
                tempFahrten.Clear()


                ' The point carries height as Z and the gravity value as M, and is projected into
                ' the map reference.
                Dim lagePunkt As MapPoint = GeometryEngine.Project(MapPoint.CreateWithM(Koordinate(punkt.laenge), Koordinate(punkt.breite), punkt.hoehe, punkt.schwere, spatialRefStart), spatialRefZiel)
                symbolListe.Add(New Graphic(lagePunkt, attdictionary, punktSymbol))
            End If

            punktID = punktID + 1
        Next

        Return symbolListe
    End Function
    Public Sub SetMinMaxScale(minScale As Double, maxScale As Double)
        ' Applies to the map currently in the view; the list box handlers replace that map without
        ' copying these scales.
        Me.nrwMapView.Map.MinScale = minScale
        Me.nrwMapView.Map.MaxScale = maxScale
    End Sub

    Public Sub ShowLayer(ByVal LayerID As String)
        Try
            ' Any exception raised, for example by the overlay lookup, is ignored, so the call
            ' then has no effect.
            Me.nrwMapView.GraphicsOverlays(LayerID).IsVisible = True
        Catch ex As Exception
        End Try


    End Sub

    Public Sub HideLayer(ByVal LayerID As String)
        Try
            ' Errors are ignored here in the same way as in ShowLayer.
            Me.nrwMapView.GraphicsOverlays(LayerID).IsVisible = False
        Catch ex As Exception
        End Try
    End Sub


    Private Sub nrwMapView_MouseRightButtonUp(sender As Object, e As MouseButtonEventArgs) Handles nrwMapView.MouseRightButtonUp

        ' Control.MousePosition is in screen coordinates, so the WinForms menu opens at the
        ' cursor.
        kontextMenu.Show(System.Windows.Forms.Control.MousePosition)

    End Sub

    ''' <summary>
    ''' Only flips the flag; the title overlay is added or removed on the next viewpoint change.
    ''' </summary>
    Private Sub Titel_Click(sender As Object, e As EventArgs)
        If titelDisplay.Checked Then
            titelDisplay.Checked = False
        Else
            titelDisplay.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Hiding turns off the point overlay and gives the graphics of the PKZ, Name and
    ''' Schwerewertklaffung overlays a transparent symbol; showing again restores only the Punkte
    ''' overlay's visibility.
    ''' </summary>
    Private Sub Punktdarstellung_Click(sender As Object, e As EventArgs)
        If nrwMapView.GraphicsOverlays("Punkte").IsVisible = True Then
            punktdarstellung.Checked = False
            HideLayer("Punkte")
            HideGraphic("PKZ")
            HideGraphic("Name")
            HideGraphic("Schwerewertklaffung")

        Else
            punktdarstellung.Checked = True
            ShowLayer("Punkte")

        End If
    End Sub
    ''' <summary>
    ''' Toggles label display on the overlay named "PKZ", which exists only when "PKZ" is one of the
    ''' handover attributes.
    ''' </summary>
    Private Sub Punktkennzeichen_Click(sender As Object, e As EventArgs)
        'Hides the label
        If nrwMapView.GraphicsOverlays("PKZ").LabelsEnabled = True Then
            punktkennzeichen.Checked = False
            nrwMapView.GraphicsOverlays("PKZ").LabelsEnabled = False
        Else
            punktkennzeichen.Checked = True
            nrwMapView.GraphicsOverlays("PKZ").LabelsEnabled = True
        End If
    End Sub
    ''' <summary>
    ''' Adds the given label class to the Punkte overlay and returns its JSON; the result is "" if
    ''' GetJson throws.
    ''' </summary>
    Public Function LabelPunkte(labelInfo As LabelClassInfo) As String
        Dim json As String = ""

        Try

            json = labelInfo.GetJson()

            ' Create the label definition from the json data
            Dim LabelDefinition As LabelDefinition = LabelDefinition.FromJson(json)

            ' Remove any potentially duplicate definitions before adding a new one
            nrwMapView.GraphicsOverlays("Punkte").LabelDefinitions.Remove(LabelDefinition)
            nrwMapView.GraphicsOverlays("Punkte").LabelDefinitions.Add(LabelDefinition)

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Error: " & ex.Message)
        End Try

        Return json
    End Function
    ''' <summary>
    ''' Same toggle as for PKZ, on the overlay named "Name".
    ''' </summary>
    Private Sub Punktname_Click(sender As Object, e As EventArgs)
        If nrwMapView.GraphicsOverlays("Name").LabelsEnabled = True Then
            punktname.Checked = False
            nrwMapView.GraphicsOverlays("Name").LabelsEnabled = False
        Else
            punktname.Checked = True
            nrwMapView.GraphicsOverlays("Name").LabelsEnabled = True
        End If
    End Sub
    ''' <summary>
    ''' Same toggle, on the overlay named "Schwerewertklaffung".
    ''' </summary>
    Private Sub Schwerewertklaffung_Click(sender As Object, e As EventArgs)
        If nrwMapView.GraphicsOverlays("Schwerewertklaffung").LabelsEnabled = True Then
            schwerewertklaffung.Checked = False
            nrwMapView.GraphicsOverlays("Schwerewertklaffung").LabelsEnabled = False
        Else
            schwerewertklaffung.Checked = True
            nrwMapView.GraphicsOverlays("Schwerewertklaffung").LabelsEnabled = True
        End If
    End Sub
    ''' <summary>
    ''' Only the visibility of the "Linien" overlay is switched; the Checked state is what the
    ''' navigation handler reads after rebuilding the arrows.
    ''' </summary>
    Private Sub Messfahrtdarstellung_Click(sender As Object, e As EventArgs)
        'Hides the label and the corresponding symbols
        If nrwMapView.GraphicsOverlays("Linien").IsVisible = True Then
            messfahrtdarstellung.Checked = False
            HideLayer("Linien")

        Else
            messfahrtdarstellung.Checked = True
            ShowLayer("Linien")
        End If
    End Sub
    ''' <summary>
    ''' Adds an empty overlay with id "Titel", which is a different id from the "TitelLayer" overlay
    ''' managed by the viewpoint handler.
    ''' </summary>
    Public Sub ErstelleTitelLayer(ByVal titel As String)
        If nrwMapView.GraphicsOverlays.Contains(nrwMapView.GraphicsOverlays("Titel")) Then
            RemoveLayer("Titel")
        End If


        Dim TitelLayer As New GraphicsOverlay With {.Id = "Titel", .RenderingMode = GraphicsRenderingMode.Static}

        TitelLayer.LabelsEnabled = True

        If cts IsNot Nothing And Not cts.Token.IsCancellationRequested Then
            nrwMapView.GraphicsOverlays.Add(TitelLayer)

        End If
    End Sub

    ''' <summary>
    ''' Gives every graphic in the overlay a transparent circle; the original symbols are not kept,
    ''' and errors are ignored.
    ''' </summary>
    Private Sub HideGraphic(ByVal LayerID As String)
        Try

            Dim transparentSymbol As New SimpleMarkerSymbol() With {
                                                .Size = 10,
                                                .Style = SimpleMarkerSymbolStyle.Circle,
                                                .Color = System.Windows.Media.Colors.Transparent
                                                }


            For Each punktGraphic As Graphic In nrwMapView.GraphicsOverlays(LayerID).Graphics
                punktGraphic.Symbol = transparentSymbol
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every viewpoint change: the old title overlay is removed each time, and a new one is
    ''' built only while the title entry is checked.
    ''' </summary>
    Private Sub NrwMapView_ViewpointChanged()
        If titelDisplay.Checked = False Then
            If nrwMapView.GraphicsOverlays.Contains(nrwMapView.GraphicsOverlays("TitelLayer")) Then
                RemoveLayer("TitelLayer")
            End If
        Else
            If nrwMapView.GraphicsOverlays.Contains(nrwMapView.GraphicsOverlays("TitelLayer")) Then
                RemoveLayer("TitelLayer")
            End If

            Dim transparentSymbol = New SimpleMarkerSymbol() With {
                                                .Size = 20,
                                                .Style = SimpleMarkerSymbolStyle.Circle,
                                                .Color = System.Windows.Media.Colors.Transparent
                                               }

            Dim attdictionary As New Dictionary(Of String, Object)
            attdictionary("Titel") = titelName
            ' The title graphic sits at the map location under the view's top-left pixel, so it
            ' moves with every pan or zoom.
            Dim titelGraphic As New Graphic(nrwMapView.ScreenToLocation(New System.Windows.Point(0, 0)), attdictionary, transparentSymbol)

            Dim TitelLayer As New GraphicsOverlay With {.Id = "TitelLayer", .RenderingMode = GraphicsRenderingMode.Static}

            TitelLayer.Graphics.Add(titelGraphic)


            ' The overlay must be in the view before the lookups by id further down.
            If cts IsNot Nothing And Not cts.Token.IsCancellationRequested Then
                nrwMapView.GraphicsOverlays.Add(TitelLayer)

            End If

            Dim textSymbol As New TextSymbol
            textSymbol.FontFamily = "Arial"
            textSymbol.FontWeight = Esri.ArcGISRuntime.Symbology.FontWeight.Normal
            textSymbol.Size = 20
            textSymbol.HorizontalAlignment = Esri.ArcGISRuntime.Symbology.HorizontalAlignment.Right
            textSymbol.VerticalAlignment = Esri.ArcGISRuntime.Symbology.VerticalAlignment.Bottom
            textSymbol.Color = System.Windows.Media.Colors.Black

            'wenn Label nur bei Punktkoordinaten stehen soll
            Dim LabelPoint As New LabelClassInfo(GeometryType.Point)
            LabelPoint.LabelPosition = LabelPosition.dynamic
            ' The label text is the Titel attribute, set to titelName above.
            LabelPoint.ArcadeExpression = "$feature.Titel"
            LabelPoint.MinScale = 0
            LabelPoint.MaxScale = 0
            LabelPoint.Priority = 30
            ' Duplicate labels of the same feature type are removed, leaving one title label.
            LabelPoint.RemoveDuplicateLabels = DuplicateLabels.featureType
            LabelPoint.StackLabel = True
            LabelPoint.Symbol = textSymbol
            LabelPoint.AllowOverlapOfFeatureBoundary = AllowOverlapOfFeatureBoundary.avoid

            Try
                ' Same JSON round trip as in AddLabelLayer.
                Dim LabelDefinitionPoint As LabelDefinition = LabelDefinition.FromJson(LabelPoint.GetJson)
                ' Remove any potentially duplicate definitions before adding a new one
                TitelLayer.LabelDefinitions.Remove(LabelDefinitionPoint)
                TitelLayer.LabelDefinitions.Add(LabelDefinitionPoint)
                nrwMapView.GraphicsOverlays("TitelLayer").IsVisible = True
                nrwMapView.GraphicsOverlays("TitelLayer").LabelsEnabled = True
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show("Error: " & ex.Message)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Runs after each navigation and rebuilds the arrows from polyLinienListe with an inset of
    ''' MapScale / 500 map units at both ends, e.g. scale 50,000 gives 100 units; the "Linien" check
    ''' guards against running before any line build.
    ''' </summary>
    Private Sub NrwMapView_ScaleChanged()
        If nrwMapView.GraphicsOverlays.Contains(nrwMapView.GraphicsOverlays("Linien")) Then
            ' Both symbols are set up identically, so the two groups below look the same on the
            ' map.
            Dim pfeilSymbol As New SimpleLineSymbol(SimpleLineSymbolStyle.Solid, System.Windows.Media.Color.FromRgb(0, 0, 0), 2.0)
            pfeilSymbol.MarkerStyle = SimpleLineSymbolMarkerStyle.Arrow
            pfeilSymbol.MarkerPlacement = SimpleLineSymbolMarkerPlacement.[End]

            Dim pfeilSymbolUmgedreht As New SimpleLineSymbol(SimpleLineSymbolStyle.Solid, System.Windows.Media.Color.FromRgb(0, 0, 0), 2.0)
            pfeilSymbolUmgedreht.MarkerStyle = SimpleLineSymbolMarkerStyle.Arrow
            pfeilSymbolUmgedreht.MarkerPlacement = SimpleLineSymbolMarkerPlacement.[End]

            Dim symbolListe As List(Of Graphic) = New List(Of Graphic)
            Dim polyLineListeOriginal As List(Of Polyline) = New List(Of Polyline)
            Dim polyLineListeUmgedreht As List(Of Polyline) = New List(Of Polyline)


            Dim count As Integer = 0
            Dim bistUmgedreht As Boolean = False
            Dim countZweiteSchleife As Integer = 0
            'Erste Schleife nimmt eine Line von der polyLinienListe
            For Each liniePart1 As Polyline In polyLinienListe
                bistUmgedreht = False
                countZweiteSchleife = 0
                'Die zweite Schleife vergleicht die Koordinaten eines Punktes
                For Each liniePart2 As Polyline In polyLinienListe

                    'Vergleich zweier Elemente auf der gleichen Index-Position wird verhindert 
                    If count <> countZweiteSchleife Then
                        Dim PunkteReversList As List(Of MapPoint) = New List(Of MapPoint)
                        'Speichert die umgekehrte Punkteliste der forschleife zwei ab damit die beiden Schleifen verglichen werden können
                        PunkteReversList.AddRange(liniePart2.Parts(0).Points.Reverse)
                        'Sind die Koordinaten der Punkte der ersten Liste (liniePart1)
                        '  gleich denen der 2ten Liste unabhängig davon ob die Punkte umgedreht sind gibt es eine Übereinstimmung.
                        'x-Zeile1 und y-Zeile1 sind die Punkt-Koordinate aus der ersten Liste 
                        '(PunkteReversList[0].X) ist der Punkt einer "Umgedreht"-Abgespeicherten Punkteliste.
                        If liniePart1.Parts(0).Points(0).X = PunkteReversList(0).X AndAlso liniePart1.Parts(0).Points(0).Y = PunkteReversList(0).Y _
                           AndAlso liniePart1.Parts(0).Points(1).X = PunkteReversList(1).X AndAlso liniePart1.Parts(0).Points(1).Y = PunkteReversList(1).Y Then
                            bistUmgedreht = True

                        End If

                    End If

                    countZweiteSchleife = countZweiteSchleife + 1
                Next

                ' Membership depends only on whether any twin was found, not on how many.
                If bistUmgedreht Then
                    polyLineListeOriginal.Add(liniePart1)
                Else
                    polyLineListeUmgedreht.Add(liniePart1)
                End If

                count = count + 1
            Next


            Dim punkteListe As List(Of MapPoint) = New List(Of MapPoint)
            For Each liniePart As Polyline In polyLineListeOriginal
                For Each punkt As MapPoint In liniePart.Parts(0).Points


                    ' Points are copied with the segment's own reference so the builder below gets
                    ' a consistent reference.
                    punkteListe.Add(New MapPoint(punkt.X, punkt.Y, liniePart.SpatialReference))
                Next

                ' A segment without points is skipped.
                If punkteListe.Count = 0 Then
                    Continue For
                End If
                Dim polyLineBuilder As New PolylineBuilder(liniePart.SpatialReference)


                polyLineBuilder.AddPoints(punkteListe)
                punkteListe.Clear()

                ' The inset applies to segments that ErstellLinienSymbole already shortened by 10
                ' units at each end.
                Dim punktPfeilA As MapPoint = GeometryEngine.CreatePointAlong(polyLineBuilder.ToGeometry, nrwMapView.MapScale / 500)
                Dim punktPfeilB As MapPoint = GeometryEngine.CreatePointAlong(polyLineBuilder.ToGeometry, GeometryEngine.Length(polyLineBuilder.ToGeometry) - nrwMapView.MapScale / 500)

                ' The arrow ends are brought into spatialRefZiel, the reference of the builder
                ' below.
                punktPfeilB = GeometryEngine.Project(punktPfeilB, spatialRefZiel)
                punktPfeilA = GeometryEngine.Project(punktPfeilA, spatialRefZiel)

                Dim polyLineBuilderPfeil As New PolylineBuilder(spatialRefZiel)
                polyLineBuilderPfeil.AddPoint(punktPfeilA)
                polyLineBuilderPfeil.AddPoint(punktPfeilB)
                symbolListe.Add(New Graphic(GeometryEngine.Offset(polyLineBuilderPfeil.ToGeometry, 0, OffsetType.Rounded, 0.0, 0.0), pfeilSymbol))

            Next

            Dim punkteListeUmgedreht = New List(Of MapPoint)
            For Each liniePart As Polyline In polyLineListeUmgedreht
                For Each punkt As MapPoint In liniePart.Parts(0).Points

                    'This is to set new points and set new spatial reference
                    punkteListeUmgedreht.Add(New MapPoint(punkt.X, punkt.Y, liniePart.SpatialReference))
                Next

                If punkteListeUmgedreht.Count = 0 Then
                    Continue For
                End If
                Dim polyLineBuilder As New PolylineBuilder(liniePart.SpatialReference)

                polyLineBuilder.AddPoints(punkteListeUmgedreht)
                punkteListeUmgedreht.Clear()

                ' Same scale-dependent inset as for the first group.
                Dim punktPfeilA As MapPoint = GeometryEngine.CreatePointAlong(polyLineBuilder.ToGeometry, nrwMapView.MapScale / 500)
                Dim punktPfeilB As MapPoint = GeometryEngine.CreatePointAlong(polyLineBuilder.ToGeometry, GeometryEngine.Length(polyLineBuilder.ToGeometry) - nrwMapView.MapScale / 500)

                punktPfeilB = GeometryEngine.Project(punktPfeilB, spatialRefZiel)
                punktPfeilA = GeometryEngine.Project(punktPfeilA, spatialRefZiel)

                Dim polyLineBuilderPfeil As New PolylineBuilder(spatialRefZiel)
                polyLineBuilderPfeil.AddPoint(punktPfeilA)
                polyLineBuilderPfeil.AddPoint(punktPfeilB)

                symbolListe.Add(New Graphic(GeometryEngine.Offset(polyLineBuilderPfeil.ToGeometry, 0, OffsetType.Rounded, 0.0, 0.0), pfeilSymbolUmgedreht))

            Next

            ' Replaces the "Linien" overlay with the newly built arrows.
            ErstellLinienLayer(symbolListe)
            ' A new overlay is visible by default, so it is hidden again when the menu entry is
            ' unchecked.
            If messfahrtdarstellung.Checked = False Then
                HideLayer("Linien")
            End If

            polyLineListeOriginal.Clear()
            polyLineListeUmgedreht.Clear()


        End If
    End Sub

    ''' <summary>
    ''' Reads the service's capabilities and returns the Name texts of its Layer elements; any
    ''' failure is swallowed and yields the names gathered so far, possibly none.
    ''' </summary>
    Private Function GetLayerName(dienstAdresse As String) As List(Of String)
        Dim _LayerName As List(Of String) = New List(Of String)

        ' The address must not already carry a query string, because
        ' "?service=WMS&request=GetCapabilities" is appended as is.
        Dim Dienst As String = dienstAdresse + "?service=WMS&request=GetCapabilities"
        Dim doc = New XmlDocument()
        Try
            doc.Load(Dienst)
            ' Layer elements at any depth, in document order.
            Dim LayerTag As XmlNodeList = doc.GetElementsByTagName("Layer")
            ' Starting at 1 skips the first Layer element in document order.
            For i As Integer = 1 To LayerTag.Count - 1
                Dim item As XmlNode = LayerTag.Item(i)
                ' Only direct Name children are read; nested layers contribute their names through
                ' their own Layer element.
                For Each element As XmlNode In item
                    If element.Name = "Name" Then
                        _LayerName.Add(element.InnerText)

                    End If
                Next
            Next
        Catch ex As Exception
        End Try


        Return _LayerName

    End Function

    ''' <summary>
    ''' Returns the CRS codes listed directly under the Layer whose Name matches, as digit-only
    ''' strings; a failure yields an empty or partial list.
    ''' </summary>
    Private Function GetEPSG(ByVal dienstAdresse As String, ByVal layerName As String) As List(Of String)
        Dim _EPSG As List(Of String) = New List(Of String)

        Dim Dienst As String = dienstAdresse + "?service=WMS&request=GetCapabilities"
        Dim doc = New XmlDocument()
        Try
            doc.Load(Dienst)
            Dim LayerTag As XmlNodeList = doc.GetElementsByTagName("Layer")
            For i As Integer = 1 To LayerTag.Count - 1
                Dim item As XmlNode = LayerTag.Item(i)
                For Each element As XmlNode In item
                    ' The Name element is matched by text, and its parent Layer is then searched
                    ' for CRS elements.
                    If element.Name = "Name" AndAlso element.InnerText = layerName Then
                        Dim layerElement = element.ParentNode
                        For Each sub_element As XmlNode In layerElement
                            ' Only elements named CRS are read; SRS elements and codes inherited
                            ' from parent layers are not collected.
                            If sub_element.Name = "CRS" Then
                                ' Non-digits are removed, e.g. "EPSG:25832" gives "25832" and
                                ' "CRS:84" gives "84".
                                _EPSG.Add(System.Text.RegularExpressions.Regex.Replace(sub_element.InnerText, "[^\d]", ""))
                            End If
                        Next
                    End If
                Next
            Next
        Catch ex As Exception
        End Try

        Return _EPSG

    End Function

    ''' <summary>
    ''' Builds a new map holding only the chosen WMS layer, in the first usable CRS of that layer;
    ''' graphics overlays belong to the view and stay shown.
    ''' </summary>
    Private Sub lbLayer_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        Dim layerWMS As WmsLayer = New WmsLayer(New Uri(_wmsDienst), {lbLayer.SelectedItem.ToString()})
        ' Refilling lbEPSG clears it, which raises lbEPSG_SelectionChanged; that handler does
        ' nothing while no item is selected.
        AddEpsgToListbox(GetEPSG(_wmsDienst, lbLayer.SelectedItem.ToString), lbEPSG)
        ' This reference is used only for the new map; spatialRefZiel keeps its previous value.
        Dim _SpatialRefZiel As SpatialReference = New SpatialReference(Integer.Parse(lbEPSG.Items.Item(0).ToString))
        Dim _startMap As Esri.ArcGISRuntime.Mapping.Map = New Esri.ArcGISRuntime.Mapping.Map(_SpatialRefZiel)
        _startMap.OperationalLayers.Add(layerWMS)
        startMap = _startMap
        nrwMapView.Map = startMap
        ' Keeps the currently visible area after the map is replaced.
        nrwMapView.SetViewpointGeometryAsync(nrwMapView.VisibleArea)
        ' Resets the opacity of the new WMS layer to fully opaque through the slider handler, when
        ' the value changes.
        transparenzSlider.Value = 1
    End Sub

    Private Sub lbEPSG_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles lbEPSG.SelectionChanged
        ' When SelectedItem is Nothing, as after the list is cleared, nothing is rebuilt.
        If lbEPSG.SelectedItem <> Nothing Then
            ' Later projections use the new reference; graphics already on the map keep the
            ' coordinates they were built with.
            spatialRefZiel = New SpatialReference(Integer.Parse(lbEPSG.SelectedItem.ToString))
            Dim layerWMS As WmsLayer
            ' Without a selected layer, the first layer of the list is used.
            If lbLayer.SelectedItem = Nothing Then
                layerWMS = New WmsLayer(New Uri(_wmsDienst), {lbLayer.Items.Item(0).ToString()})
            Else
                layerWMS = New WmsLayer(New Uri(_wmsDienst), {lbLayer.SelectedItem.ToString()})
            End If

            Dim _startMap As Esri.ArcGISRuntime.Mapping.Map = New Esri.ArcGISRuntime.Mapping.Map(spatialRefZiel)
            _startMap.OperationalLayers.Add(layerWMS)
            startMap = _startMap
            nrwMapView.Map = startMap
            nrwMapView.SetViewpointGeometryAsync(nrwMapView.VisibleArea)
            transparenzSlider.Value = 1
        End If

    End Sub

    ''' <summary>
    ''' Puts startMap into the view, centers it, builds the context menu and wires all view and menu
    ''' events; the Initialize overloads call it once after creating startMap.
    ''' </summary>
    Private Sub PrepareMap()
        ' Setup window
        Me.nrwMapView.Map = startMap
        Me.nrwMapView.IsAttributionTextVisible = True
        Me.nrwMapView.BackgroundGrid.Color = Colors.Beige
        Me.nrwMapView.BackgroundGrid.IsVisible = False
        ' Start center and scale, given in coordinates of spatialRefZiel.
        Me.nrwMapView.SetViewpointCenterAsync(New MapPoint(405000, 5694000, spatialRefZiel), 1150000)

        ' Initial check states match the overlays: the title is off, points and runs are shown.
        titelDisplay.Checked = False
        punktdarstellung.Checked = True
        messfahrtdarstellung.Checked = True

        'Add Event for click Identify
        AddHandler nrwMapView.GeoViewTapped, AddressOf OnMapViewTapped

        ' Containers
        kontextMenu = New System.Windows.Forms.ContextMenuStrip()
        kontextMenu.Items.Add(titelDisplay)
        kontextMenu.Items.Add(punktdarstellung)
        kontextMenu.Items.Add(punktkennzeichen)
        kontextMenu.Items.Add(punktname)
        kontextMenu.Items.Add(schwerewertklaffung)
        kontextMenu.Items.Add(messfahrtdarstellung)
        kontextMenu.Items.Add(drucken)
        kontextMenu.Items.Add(grafik)
        kontextMenu.Items.Add(shape)


        AddHandler titelDisplay.Click, AddressOf Titel_Click
        AddHandler punktdarstellung.Click, AddressOf Punktdarstellung_Click
        AddHandler punktkennzeichen.Click, AddressOf Punktkennzeichen_Click
        AddHandler punktname.Click, AddressOf Punktname_Click
        AddHandler schwerewertklaffung.Click, AddressOf Schwerewertklaffung_Click
        AddHandler messfahrtdarstellung.Click, AddressOf Messfahrtdarstellung_Click
        AddHandler nrwMapView.ViewpointChanged, AddressOf NrwMapView_ViewpointChanged
        ' The arrow rebuild is tied to NavigationCompleted, not to every viewpoint change.
        AddHandler nrwMapView.NavigationCompleted, AddressOf NrwMapView_ScaleChanged

        AddHandler Me.nrwMapView.MouseMove, AddressOf NrwMapView_MouseMove
        AddHandler drucken.Click, AddressOf Drucken_Click
        AddHandler grafik.Click, AddressOf Grafik_In_Datei_Click
        AddHandler shape.Click, AddressOf Shape_Erstellen_Click
    End Sub

    ''' <summary>
    ''' Replaces the list contents with the codes that parse as integers and that SpatialReference
    ''' accepts, keeping their order; an empty result leaves the list empty, and the callers'
    ''' Items(0) access then throws.
    ''' </summary>
    Private Sub AddEpsgToListbox(epsgCodes As List(Of String), listBox As ListBox)
        listBox.Items.Clear()
        If epsgCodes.Count > 0 Then
            For Each item In epsgCodes
                Dim epsgGueltig As Boolean = True
                Try
                    ' Creating the reference is only a validity test; the object is not used
                    ' further.
                    Dim newSp As SpatialReference = New SpatialReference(Integer.Parse(item))
                    epsgGueltig = True
                Catch ex As Exception
                    epsgGueltig = False
                End Try
                If epsgGueltig = True Then
                    listBox.Items.Add(item)
                End If

            Next
        End If
    End Sub

    Private Sub NrwMapView_MouseMove(sender As Object, e As MouseEventArgs)
        ' Konvertieren Sie die Mausposition des Benutzers auf dem Bildschirm in Bildschirm-Koordinaten
        Dim screenCoordinate As System.Windows.Point = e.GetPosition(nrwMapView)
        ' Konvertieren Sie den Punkt auf dem Bildschirm in einen Punkt auf der Karte
        Dim mapPoint As MapPoint = Me.nrwMapView.ScreenToLocation(screenCoordinate)

        'Zeige den Punkt an der in mapPoint gespeichert ist
        If mapPoint Is Nothing Then
            ' Shows zeros when no map location exists for the cursor position.
            lblKoordinaten.Content = String.Format("X: {0:F8}, Y: {1:F8}", 0, 0)
        Else
            lblKoordinaten.Content = String.Format("X: {0:F8}, Y: {1:F8}", mapPoint.X, mapPoint.Y)
        End If
    End Sub

    ''' <summary>
    ''' Reads a coordinate of the handover file: a comma is swapped for a point and read
    ''' invariantly, so "7.5" and "7,5" both give 7.5 in any culture.
    ''' </summary>
    Private Shared Function Koordinate(text As String) As Double
        ' A text with both separators, e.g. "1,234.5", becomes "1.234.5" and makes Parse throw.
        Return Double.Parse(text.Replace(",", "."), Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Centers the view on the point nearest to the mean of all handover points, using that point's
    ''' distance from the mean as the scale; any failure only shows a message.
    ''' </summary>
    Private Sub SetzeViewPointCenter()
        Try
            Dim x As New List(Of Double)
            Dim y As New List(Of Double)
            Dim xStart As Double = 0
            Dim yStart As Double = 0
            For Each punkt As clsGravPunkt In gravPunkte.punkte
                x.Add(Koordinate(punkt.laenge))
                y.Add(Koordinate(punkt.breite))

                ' Sums X and Y for the arithmetic mean, taken in the handover reference before
                ' projection.
                xStart = xStart + x(x.Count - 1)
                yStart = yStart + y(y.Count - 1)

            Next
            ' Divides by the number of points, e.g. x values 7.0, 7.2 and 7.7 give 7.3.
            xStart = xStart / gravPunkte.punkte.Count
            yStart = yStart / gravPunkte.punkte.Count
            Dim centerPoint As MapPoint = GeometryEngine.Project(New MapPoint(xStart, yStart, spatialRefStart), spatialRefZiel)

            'Nakter Punkt zum centerPoint wird rausgefiltert und sein Punkt und seine Entfermung werden abgespeichert
            Dim xNah As Double = 0
            Dim yNah As Double = 0
            Dim entNah As Double = 0
            Dim first As Boolean = True
            For Each punkt As clsGravPunkt In gravPunkte.punkte
                Dim projektPunkt As MapPoint = GeometryEngine.Project(New MapPoint(Koordinate(punkt.laenge), Koordinate(punkt.breite), spatialRefStart), spatialRefZiel)
                ' Euclidean distance in the map reference between the projected point and the
                ' projected mean.
                Dim aBetrag As Double = Math.Sqrt(Math.Pow(projektPunkt.X - centerPoint.X, 2) + Math.Pow(projektPunkt.Y - centerPoint.Y, 2))

                If first = True Then
                    xNah = projektPunkt.X
                    yNah = projektPunkt.Y
                    entNah = aBetrag
                    first = False
                Else
                    ' A strictly smaller distance replaces the current nearest point, so among
                    ' equal distances the earliest point wins.
                    If aBetrag < entNah Then
                        xNah = projektPunkt.X
                        yNah = projektPunkt.Y
                        entNah = aBetrag

                    End If
                End If

            Next

            ' The nearest point becomes the center and its distance the scale argument.
            nrwMapView.SetViewpointCenterAsync(New MapPoint(xNah, yNah, spatialRefZiel), entNah)
        Catch ex As Exception
            MsgBox("Der Fokus konnte nicht auf die ausgegebenen Punkte gesetzt werden.", MsgBoxStyle.Information, "Fokusierung Fehlgeschlagen")
        End Try
    End Sub

#Region "CopyPasta"
    ''' <summary>
    ''' This method will save the visiable screen as 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Async Sub Grafik_In_Datei_Click(sender As Object, e As EventArgs)


        ' Exports what the map view currently shows as a runtime image.
        Dim kartenBild As RuntimeImage = Await Me.nrwMapView.ExportImageAsync()
        Try
            Await kartenBild.LoadAsync()
            ' Only a loaded image is saved; otherwise the load error is shown.
            If kartenBild.LoadStatus = LoadStatus.Loaded Then
                Dim speicherDialog As New System.Windows.Forms.SaveFileDialog()
                ' Same title trimming as in the shape export: the part after the last backslash
                ' without its last four characters becomes the suggested file name.
                Dim titelImage As String = titelName.Substring(titelName.LastIndexOf("\") + 1)
                titelImage = titelImage.Remove(titelImage.Length() - 4)
                speicherDialog.FileName = titelImage & ".bmp"
                If speicherDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    ' FileMode.Create overwrites an existing file of that name.
                    Using strm As New FileStream(speicherDialog.FileName, FileMode.Create)
                        Dim encoder As New PngBitmapEncoder

                        ' The runtime image's encoded buffer is decoded into a frame and written
                        ' out through the PNG encoder.
                        encoder.Frames.Add(BitmapFrame.Create(kartenBild.GetEncodedBufferAsync.Result))
                        encoder.Save(strm)

                    End Using
                End If
            Else
                System.Windows.Forms.MessageBox.Show(kartenBild.LoadError.Message)
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Shows the attributes of the top graphic under a tap, searching overlay 0 within 10 pixels;
    ''' in the constructor's build order that overlay is "Punkte".
    ''' </summary>
    Private Async Sub OnMapViewTapped(sender As Object, e As GeoViewInputEventArgs)
        'Identify the graphics at the tapped location
        Dim results As IdentifyGraphicsOverlayResult = Await nrwMapView.IdentifyGraphicsOverlayAsync(nrwMapView.GraphicsOverlays(0), e.Position, 10, False)
        ' Taps that hit no graphic do nothing.
        If results.Graphics.Count > 0 Then
            Dim graphic As Graphic = results.Graphics(0)
            ' These keys are set for every point graphic in ErstellGraphicSymbole.
            Dim punktBezeichnung As String = graphic.Attributes("Name").ToString()
            Dim PKZ As String = graphic.Attributes("PKZ").ToString()
            Dim x As String = graphic.Attributes("Ostwert").ToString()
            Dim y As String = graphic.Attributes("Nordwert").ToString()
            Dim schwerewertklaffung As String = graphic.Attributes("Schwerewertklaffung").ToString()
            Dim DatumUndMesszeiten As String = graphic.Attributes("DatumUndMesszeiten").ToString()

            System.Windows.Forms.MessageBox.Show(String.Format("Name: {0}{1}Punktkennzeichen: {2}{3}Ostwert: {4}{5}Nordwert: {6}{7}Schwerewertklaffung: {8}{9}Fahrten: {10}{11}",
                                          punktBezeichnung, Environment.NewLine, PKZ, Environment.NewLine, x, Environment.NewLine, y, Environment.NewLine, schwerewertklaffung, Environment.NewLine, Environment.NewLine, DatumUndMesszeiten), "Informationen")
        End If

    End Sub

#End Region
    Private Sub transparenzSlider_ValueChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Double))
        ' Acts only when a WMS address was handed over and a map exists, because operational layer
        ' 0 is then the WMS layer.
        If wmsDienst <> "" AndAlso startMap IsNot Nothing Then
            startMap.OperationalLayers.Item(0).Opacity = transparenzSlider.Value
        End If

    End Sub

End Class
