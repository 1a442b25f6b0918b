' Keeps one ARGB bitmap that shows a square map window centred on RefLat/RefLon, Range/60 degrees
' on a side, paints map tiles from the bluemarble folders into it, and overlays weather symbols,
' stations, routes, polygons, wind arrows and the aircraft. Init_Image, which the constructor
' runs, must come first, because every drawing method writes into ThisImage and uses the icons it
' loads. Clear repaints the tiles. CreateWxDataTagList and CreateWindsDataTagList build symbol
' lists, and Draw_DataTagList draws any list over the tiles and records each item's pixel
' position, so tiles must go down before the lists drawn over them. All methods read the shared
' Range, RefLat/RefLon and Toggle_ flags at call time, and Get_Coords_From_Clickspot maps a pixel
' back through the same centre and scale.
Imports System.Threading
Imports System.Drawing.Imaging
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D
Imports AvMath
Imports AS2012.ASA_Data.LOFile_Type
Imports AS2012.ASA_Data
Imports WorldData
Imports ElbeVel.ModMath

Public Class ASA_Imagery
    'Manages the Image object: keeps track of current range, current RefLat/RefLon, and draws tracking info updates
    Public ThisImage As Bitmap
    ''' <summary>
    ''' Side length of the view in sixtieths of a degree, so 200 spans 3.333 degrees. Several
    ''' branches test exact values (500, 1000, 3000 and the wind-spacing table), and Init_Image
    ''' resets it to 200.
    ''' </summary>
    Public Range As Integer = 5000
    ''' <summary>
    ''' Centre of the view in degrees; both the screen projection and the tile lookup measure from
    ''' here.
    ''' </summary>
    Public RefLat As Single = 0
    Public RefLon As Single = 0
    ''' <summary>
    ''' Set by Init_Image and used for the first fill of the canvas; New_BG_Render never reapplies
    ''' it.
    ''' </summary>
    Public BGFillBrush As SolidBrush = Nothing
    ''' <summary>
    ''' Loaded from CurrentWind.png only if that file exists; Draw_Airplane draws it without a
    ''' Nothing check.
    ''' </summary>
    Private MyAirplaneImage As Bitmap = Nothing
    Private MyAirportImage As Bitmap = Nothing
    ''' <summary>
    ''' Compared with each item's StationDataIndex and StationLIndex together. Only an item matching
    ''' both gets the yellow selection ring, and -1 matches no item with non-negative indexes.
    ''' </summary>
    Public SelectedItemIndex As Long = -1
    Public SelectedLIndex As Long = -1
    ''' <summary>
    ''' Icon table indexed by DTIStruct.MultiImageIndex and filled by Init_Image in a fixed file
    ''' order. Each missing file shifts the later icons down one slot, and Draw_DataTagList skips
    ''' any index above the table's upper bound.
    ''' </summary>
    Private MyPointTypeImages() As Bitmap
    ''' <summary>
    ''' Layer switches read by the Create functions when a list is built and by Draw_DataTagList
    ''' when it draws. Weather icons built under an old setting keep drawing until the list is
    ''' rebuilt, while station, airport, VOR/NDB and pirep lists are gated as they draw.
    ''' </summary>
    Public Toggle_Clouds As Boolean = True
    Public Toggle_Winds As Boolean = False
    Public Toggle_Precip As Boolean = True
    Public Toggle_Stations As Boolean = True
    Public Toggle_VORNDBs As Boolean = False
    Public Toggle_METREPs As Boolean = False
    Public Toggle_Airports As Boolean = False
    Public Toggle_Vis As Boolean = False
    Public Toggle_Route As Boolean = False
    ''' <summary>
    ''' Index into a weather point's Layers array for the wind arrows; points whose Layers array is
    ''' shorter are skipped.
    ''' </summary>
    Public WindsLevel As Byte = 0
    Public DrawAirplane As Boolean = False
    Public ImageWidth As Integer = 0
    ''' <summary>
    ''' Draw_DataTagList uses the TypeTag value to choose between icons, dots, route lines, polygons
    ''' and wind arrows, and to pick which Toggle_ flag gates the list.
    ''' </summary>
    Enum TagTypeList
        Airport
        WxStation
        PrecipTarget
        LightningTarget
        Waypoint
        CloudTarget
        WindTarget
        PressureTarget
        WarningTarget
        Route
        Hurricanes
        VOR
        NDB
        Sigmets
        Pireps
    End Enum
    Enum WPTypes
        Departure
        Destination
        Alternate
        Enroute
    End Enum
    ''' <summary>
    ''' One map item. MultiImageIndex, Stretch and StretchDist are parallel per-layer arrays with
    ''' one slot per weather symbol stacked at the point, and cplace, vplace and pplace record which
    ''' slot holds the cloud, visibility and precipitation symbol. StationLIndex and
    ''' StationDataIndex locate the station in WorldData.Station.IndexedStationData, and
    ''' Draw_DataTagList fills RenderedPosition.
    ''' </summary>
    Structure DTIStruct
        Dim Label As String
        Dim Lat As Single
        Dim Lon As Single
        Dim RenderedPosition As Point
        Dim StationDataIndex As Integer
        Dim StationLIndex As Integer
        Dim MultiImageIndex() As Byte
        Dim Stretch() As Boolean
        Dim StretchDist() As Integer
        Dim StretchMedium As Boolean
        Dim LabelSize As Integer
        Dim LabelBrush As Brush
        Dim PointBrush As Brush
        Dim PointSize As Integer
        Dim Bold As Boolean
        Dim Filter As Boolean
        Dim PFilter As Boolean
        Dim VFilter As Boolean
        Dim cplace As Integer
        Dim pplace As Integer
        Dim vplace As Integer
        Dim ForceRotate As Integer
        Dim NoDataStation As Boolean
    End Structure
    ''' <summary>
    ''' Pixel position of an item already drawn in the current Draw_DataTagList call; used to nudge
    ''' overlapping labels, join route legs and place labels.
    ''' </summary>
    Structure PastLocStruct
        Dim X As Integer
        Dim Y As Integer
    End Structure
    ''' <summary>
    ''' A list of items plus shared defaults; an item's own LabelBrush, PointBrush, PointSize and
    ''' LabelSize override these when set. While Range is at or above SmallRange, toggled
    ''' station-type lists draw as 4-pixel dots with no labels. HasClouds, HasPrecip and HasVis
    ''' count the symbol layers drawn in separate passes, and BackupImage replaces Image for items
    ''' marked NoDataStation.
    ''' </summary>
    Structure DataTagStruct
        Dim Items() As DTIStruct
        Dim ClickSize As Size
        Dim LabelBrush As Brush
        Dim LabelHighLightBrush As Brush
        Dim PointBrush As Brush
        Dim LabelSize As Integer
        Dim TypeTag As TagTypeList
        Dim SmallRange As Integer
        Dim Image As Bitmap
        Dim BackupImage As Bitmap
        Dim HasClouds As Boolean
        Dim HasPrecip As Boolean
        Dim HasVis As Boolean
    End Structure
    ''' <summary>
    ''' Corner position in degrees, used by New_BG_Render to find tiles.
    ''' </summary>
    Structure LLPosStruct
        Dim Lat As Double
        Dim Lon As Double
    End Structure
    Structure MyWpItemsStruct
        Dim Name As String
        Dim Lat As Single
        Dim Lon As Single
        Dim [Type] As ASA_Imagery.WPTypes
    End Structure
    ''' <summary>
    ''' Arrow drawn for every wind item, turned per item by ForceRotate.
    ''' </summary>
    Public WindArrowImage As Bitmap = Nothing
    Public ActiveDTL As DataTagStruct
    Public AirportDTL, VORDTL, NDBDTL, PIREPDTL, ROUTEDTL As DataTagStruct
    Public MetDTLs() As DataTagStruct
    Public DoingAutoProcess As Boolean = False
    Public DoingManualProcess As Boolean = False
    Public EnableProcessing As Boolean = False
    Public RequestPending As Boolean = False
    Public RequestComplete As Boolean = False
    ''' <summary>
    ''' When True, the item loops sleep 1 ms on every 21st item and the tile renderer sleeps 200 to
    ''' 300 ms around each load and draw, so the work is spread out over time.
    ''' </summary>
    Public DoItSlow As Boolean = False
    Public LastMapProc As DateTime = Nothing
    ''' <summary>
    ''' The default view is 612 by 495 pixels times ASA_Data.autoScaleSize, with a translucent fill
    ''' at alpha 200.
    ''' </summary>
    Sub New()
        Init_Image(New Size(612 * ASA_Data.autoScaleSize, 495 * ASA_Data.autoScaleSize), New SolidBrush(Color.FromArgb(200, 180, 200, 200)))
    End Sub
    ''' <summary>
    ''' Creates and fills the canvas, then loads the icon set. With every file present, slots 0 to
    ''' 14 of MyPointTypeImages hold thunderstorm, HeavyIceA, Turbulence, CloudsA to D, rain,
    ''' HeavyRainA to D and snowA to C; CreateWxDataTagList writes these slot numbers into
    ''' MultiImageIndex. CurrentWind.png serves both as the airplane and as the wind arrow. The call
    ''' ends by setting Range to 200, whatever it held before.
    ''' </summary>
    Sub Init_Image(ByVal inSize As Size, ByVal BGcolor As SolidBrush, Optional ByVal inBGimage As Bitmap = Nothing)  'Sets things up
        BGFillBrush = BGcolor
        ThisImage = New Bitmap(inSize.Width, inSize.Height, PixelFormat.Format32bppArgb)
        'initialize the images
        Dim gInit As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(ThisImage)
        gInit.FillRectangle(BGFillBrush, New RectangleF(0, 0, inSize.Width, inSize.Height))
        gInit.Dispose()
        ' Dir returns an empty string for a missing file, which VB string comparison treats as
        ' equal to Nothing and vbNullString, so each check here skips absent files.
        If Dir(ASAAppPath + "CurrentWind.png") <> Nothing Then
            MyAirplaneImage = New Bitmap(ASAAppPath + "CurrentWind.png")
        End If
        If Dir(ASAAppPath + "thunderstorm.png") <> vbNullString Then
            ' Because the array is started afresh here, a repeat call rebuilds the table only when
            ' thunderstorm.png exists; otherwise later files are appended after the icons already
            ' loaded.
            ReDim MyPointTypeImages(0)
            MyPointTypeImages(UBound(MyPointTypeImages)) = New Bitmap(ASA_Data.ASAAppPath + "thunderstorm.png")
        End If
        If Dir(ASAAppPath + "HeavyIceA.png") <> vbNullString Then
            ' Grow-by-one append: create a one-slot array if none exists, otherwise keep the
            ' contents and add a slot, then fill the new last slot.
            If MyPointTypeImages Is Nothing Then ReDim MyPointTypeImages(0) Else ReDim Preserve MyPointTypeImages(UBound(MyPointTypeImages) + 1)
            MyPointTypeImages(UBound(MyPointTypeImages)) = New Bitmap(ASA_Data.ASAAppPath + "HeavyIceA.png")
        End If
        If Dir(ASAAppPath + "Turbulence.png") <> vbNullString Then
            If MyPointTypeImages Is Nothing Then ReDim MyPointTypeImages(0) Else ReDim Preserve MyPointTypeImages(UBound(MyPointTypeImages) + 1)
            MyPointTypeImages(UBound(MyPointTypeImages)) = New Bitmap(ASA_Data.ASAAppPath + "Turbulence.png")
        End If
        If Dir(ASAAppPath + "CloudsA.png") <> vbNullString Then
            If MyPointTypeImages Is Nothing Then ReDim MyPointTypeImages(0) Else ReDim Preserve MyPointTypeImages(UBound(MyPointTypeImages) + 1)
            MyPointTypeImages(UBound(MyPointTypeImages)) = New Bitmap(ASA_Data.ASAAppPath + "CloudsA.png")
        End If
        If Dir(ASAAppPath + "CloudsB.png") <> vbNullString Then
            If MyPointTypeImages Is Nothing Then ReDim MyPointTypeImages(0) Else ReDim Preserve MyPointTypeImages(UBound(MyPointTypeImages) + 1)
            MyPointTypeImages(UBound(MyPointTypeImages)) = New Bitmap(ASA_Data.ASAAppPath + "CloudsB.png")
        End If
        If Dir(ASAAppPath + "CloudsC.png") <> vbNullString Then
            If MyPointTypeImages Is Nothing Then ReDim MyPointTypeImages(0) Else ReDim Preserve MyPointTypeImages(UBound(MyPointTypeImages) + 1)
            MyPointTypeImages(UBound(MyPointTypeImages)) = New Bitmap(ASA_Data.ASAAppPath + "CloudsC.png")
        End If
        If Dir(ASAAppPath + "CloudsD.png") <> vbNullString Then
            If MyPointTypeImages Is Nothing Then ReDim MyPointTypeImages(0) Else ReDim Preserve MyPointTypeImages(UBound(MyPointTypeImages) + 1)
            MyPointTypeImages(UBound(MyPointTypeImages)) = New Bitmap(ASA_Data.ASAAppPath + "CloudsD.png")
        End If
        If Dir(ASAAppPath + "rain.png") <> vbNullString Then
            If MyPointTypeImages Is Nothing Then ReDim MyPointTypeImages(0) Else ReDim Preserve MyPointTypeImages(UBound(MyPointTypeImages) + 1)
            MyPointTypeImages(UBound(MyPointTypeImages)) = New Bitmap(ASA_Data.ASAAppPath + "rain.png")
        End If
        If Dir(ASAAppPath + "HeavyRainA.png") <> vbNullString Then
            If MyPointTypeImages Is Nothing Then ReDim MyPointTypeImages(0) Else ReDim Preserve MyPointTypeImages(UBound(MyPointTypeImages) + 1)
            MyPointTypeImages(UBound(MyPointTypeImages)) = New Bitmap(ASA_Data.ASAAppPath + "HeavyRainA.png")
        End If
        If Dir(ASAAppPath + "HeavyRainB.png") <> vbNullString Then
            If MyPointTypeImages Is Nothing Then ReDim MyPointTypeImages(0) Else ReDim Preserve MyPointTypeImages(UBound(MyPointTypeImages) + 1)
            MyPointTypeImages(UBound(MyPointTypeImages)) = New Bitmap(ASA_Data.ASAAppPath + "HeavyRainB.png")
        End If
        If Dir(ASAAppPath + "HeavyRainC.png") <> vbNullString Then
            If MyPointTypeImages Is Nothing Then ReDim MyPointTypeImages(0) Else ReDim Preserve MyPointTypeImages(UBound(MyPointTypeImages) + 1)
            MyPointTypeImages(UBound(MyPointTypeImages)) = New Bitmap(ASA_Data.ASAAppPath + "HeavyRainC.png")
        End If
        If Dir(ASAAppPath + "HeavyRainD.png") <> vbNullString Then
            If MyPointTypeImages Is Nothing Then ReDim MyPointTypeImages(0) Else ReDim Preserve MyPointTypeImages(UBound(MyPointTypeImages) + 1)
            MyPointTypeImages(UBound(MyPointTypeImages)) = New Bitmap(ASA_Data.ASAAppPath + "HeavyRainD.png")
        End If
        If Dir(ASAAppPath + "snowA.png") <> vbNullString Then
            If MyPointTypeImages Is Nothing Then ReDim MyPointTypeImages(0) Else ReDim Preserve MyPointTypeImages(UBound(MyPointTypeImages) + 1)
            MyPointTypeImages(UBound(MyPointTypeImages)) = New Bitmap(ASA_Data.ASAAppPath + "snowA.png")
        End If
        If Dir(ASAAppPath + "snowB.png") <> vbNullString Then
            If MyPointTypeImages Is Nothing Then ReDim MyPointTypeImages(0) Else ReDim Preserve MyPointTypeImages(UBound(MyPointTypeImages) + 1)
            MyPointTypeImages(UBound(MyPointTypeImages)) = New Bitmap(ASA_Data.ASAAppPath + "snowB.png")
        End If
        If Dir(ASAAppPath + "snowC.png") <> vbNullString Then
            If MyPointTypeImages Is Nothing Then ReDim MyPointTypeImages(0) Else ReDim Preserve MyPointTypeImages(UBound(MyPointTypeImages) + 1)
            MyPointTypeImages(UBound(MyPointTypeImages)) = New Bitmap(ASA_Data.ASAAppPath + "snowC.png")
        End If
        ' Loaded without an existence check, so a missing CurrentWind.png makes Image.FromFile
        ' throw, and Init_Image stops before Range is set.
        WindArrowImage = Image.FromFile(ASA_Data.ASAAppPath + "CurrentWind.png")
        Range = 200
    End Sub
    ''' <summary>
    ''' Returns a new bitmap of the same size with the image turned inangle degrees about its
    ''' centre, counter-clockwise on screen for positive angles. Corners that leave the frame are
    ''' cut off, and the caller must dispose the result. Worked case, 40x40 at 90 degrees: the
    ''' top-left corner lands at (0,40), top-right at (0,0) and bottom-left at (40,40), so the top
    ''' edge runs up the left side.
    ''' </summary>
    Shared Function Free_Rotate(ByVal inimage As Bitmap, ByVal inangle As Single) As Bitmap  ' Rotate about center so sides of image keep same relative position to edges even though things get cut off
        ' Works on a copy, disposed below, rather than drawing from the caller's bitmap.
        Dim bm As Bitmap = New Bitmap(inimage)
        Dim outBm As Bitmap
        Dim thisG As System.Drawing.Graphics
        Dim cX As Single = bm.Width
        Dim cY As Single = bm.Height
        Dim pts(3) As System.Drawing.Point
        pts(0) = New System.Drawing.Point(0, 0)
        pts(1) = New System.Drawing.Point(cX, 0)
        pts(2) = New System.Drawing.Point(0, cY)
        pts(3) = New System.Drawing.Point(cX, cY)
        'Move object coords to its axis of rotation
        Dim i As Long
        ' The corners are shifted so the centre is the origin, rotated, then shifted back. Point
        ' holds integers, so the half-sizes and the rotated values are rounded.
        Dim newcX As Single = cX / 2
        Dim newcY As Single = cY / 2
        For i = 0 To 3
            pts(i).X -= newcX
            pts(i).Y -= newcY
        Next i
        Dim Rad_Angle As Single = (inangle * Math.PI / 180.0F)
        Dim sin As Single = System.Math.Sin(Rad_Angle)
        Dim cos As Single = System.Math.Cos(Rad_Angle)
        Dim tmp As Single
        For i = 0 To 3
            tmp = pts(i).X
            ' Rotation with signs for a y-down screen: x' = x cos + y sin and y' = -x sin + y cos.
            pts(i).X = CInt(CSng(tmp * cos) + CSng(pts(i).Y * sin))
            pts(i).Y = CInt(CSng(-tmp * sin) + CSng(pts(i).Y * cos))
        Next i
        'return it to its proper place
        For i = 0 To 3
            pts(i).X += newcX
            pts(i).Y += newcY
        Next i
        outBm = New Bitmap(CInt(cX), CInt(cY))
        thisG = Drawing.Graphics.FromImage(outBm)
        ' DrawImage with a point array takes exactly three points (upper-left, upper-right,
        ' lower-left) and infers the fourth, so the rotated lower-right corner is dropped.
        ReDim Preserve pts(2)
        thisG.DrawImage(bm, pts)
        bm.Dispose()
        thisG.Dispose()
        Return outBm
    End Function
    ''' <summary>
    ''' Draws MyAirplaneImage centred on the canvas, the pixel where RefLat/RefLon lands.
    ''' </summary>
    Sub Draw_Airplane()  ' draws the airplane
        Dim thisG As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(ThisImage)
        ' When ASA_SimEvents.mConnect exists and FS_Connected is set, the icon is turned by the
        ' negative true heading, which is clockwise on screen: heading 90 passes -90, and the
        ' icon's top points right. Otherwise the icon is drawn unrotated.
        If ASA_SimEvents.mConnect IsNot Nothing AndAlso ASA_Data.FS_Connected Then
            Dim acRot As Bitmap = Free_Rotate(MyAirplaneImage, -ASA_Data.FS_True_Heading)
            thisG.DrawImage(acRot, New PointF(CSng(ThisImage.Width / 2 - acRot.Width / 2), CSng(ThisImage.Height / 2 - acRot.Height / 2)))
            thisG.Dispose()
            acRot.Dispose()
        Else
            thisG.DrawImage(MyAirplaneImage, New PointF(CSng(ThisImage.Width / 2 - MyAirplaneImage.Width / 2), CSng(ThisImage.Height / 2 - MyAirplaneImage.Height / 2)))
            thisG.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Draws one list onto ThisImage and returns it with RenderedPosition filled. The struct
    ''' arrives by value, but its Items array is shared with the caller, so the sort and the
    ''' position writes here also show in the caller's array. Weather lists first get rotated,
    ''' scaled icons in layer passes; then every item gets its dot, icon, route leg, polygon vertex
    ''' or selection ring; labels come last. A list with no Items, or any exception, returns an
    ''' empty struct.
    ''' </summary>
    Function Draw_DataTagList(ByVal inDT As ASA_Imagery.DataTagStruct) As DataTagStruct  '' draws the station info tags!!
        Dim StartTime As DateTime = Now
        Try
            If Not inDT.Items Is Nothing Then
                Dim thisG As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(ThisImage)
                ' Pixels per degree on each axis, since the canvas spans Range/60 degrees: Range
                ' 200 on a 495-pixel-high canvas gives 495 / 3.333 = 148.5.
                Dim VertPerDE As Single = (ThisImage.Height) / (Range / 60)
                Dim HorzPerDE As Single = (ThisImage.Width) / (Range / 60)
                Dim PastLocs() As PastLocStruct = Nothing
                Dim rdy As New Random
                Dim oldhomeX As Integer = -1

                If inDT.TypeTag = TagTypeList.CloudTarget Or inDT.TypeTag = TagTypeList.PrecipTarget Then  'put in reverse priority order so higher-priority clouds and precip are drawn on top
                    ' Sort keys are the upper bound of each item's slot array, so items with more
                    ' symbols draw later. Items whose first symbol is icon 10 or 11 get 9999 so
                    ' they always draw last, and items with no symbols get 0.
                    Dim KeySort(UBound(inDT.Items)) As Integer
                    For i As Integer = 0 To UBound(inDT.Items)
                        If Not inDT.Items(i).MultiImageIndex Is Nothing Then
                            KeySort(i) = UBound(inDT.Items(i).MultiImageIndex)  ' First key is length of key array
                            If inDT.Items(i).MultiImageIndex(0) = 10 Or inDT.Items(i).MultiImageIndex(0) = 11 Then KeySort(i) = 9999
                        Else
                            KeySort(i) = 0
                        End If
                    Next i
                    ' Array.Sort with a key array reorders Items by ascending key in place.
                    Array.Sort(KeySort, inDT.Items)
                    'pass through once per layer, highest last
                    Dim cStep As Integer = -1
                    ' cStep is the number of layers present minus one: clouds and precip give 1,
                    ' so q runs over 0 and 1. Each pass draws slot q of every item, so all first
                    ' symbols are down before any second symbol.
                    If inDT.HasClouds Then cStep += 1
                    If inDT.HasPrecip Then cStep += 1
                    If inDT.HasVis Then cStep += 1
                    '50 for pre-caching verions
                    Dim ItemCounter As Integer = 0
                    Dim ItemMax As Integer = 50
                    For q As Integer = 0 To cStep
                        For i As Integer = 0 To UBound(inDT.Items)
                            If ItemCounter >= ItemMax Then
                                ItemCounter = 0
                            Else
                                ItemCounter += 1
                            End If
                            Dim HDiff As Single = inDT.Items(i).Lat
                            Dim LDiff As Single = inDT.Items(i).Lon
                            ' Screen position is the canvas centre plus the degree offset from
                            ' RefLat/RefLon times pixels per degree, with latitude subtracted
                            ' because y grows downward. If LatDif gives 1 degree at Range 200 and
                            ' height 495, newY = 247.5 - 148.5 = 99.
                            Dim newY As Integer = (ThisImage.Height) / 2 - AvMath.LLFuncs.LatDif(HDiff, RefLat) * VertPerDE
                            Dim newX As Integer = AvMath.LLFuncs.LonDif(LDiff, RefLon) * HorzPerDE + (ThisImage.Width) / 2
                            If Not MyPointTypeImages Is Nothing And Not inDT.Items(i).MultiImageIndex Is Nothing Then
                                If UBound(inDT.Items(i).MultiImageIndex) >= q Then
                                    Dim kq As Integer = q
                                    ' Slots pointing beyond the loaded icon table are skipped
                                    ' rather than drawn.
                                    If inDT.Items(i).MultiImageIndex(kq) <= UBound(MyPointTypeImages) Then
                                        'check if the last spin was set for this point
                                        Dim ThisSpin As Integer = WorldData.Station.IndexedStationData(inDT.Items(i).StationLIndex).StationData(inDT.Items(i).StationDataIndex).LastDrawRotation

                                        ' The rotation is stored on the station record, so a point
                                        ' keeps the same random spin across redraws. A value of 0
                                        ' or 1 means unset and draws a fresh value from 1 to 359.
                                        If ThisSpin <= 1 Then
                                            ThisSpin = rdy.Next(1, 360)
                                            WorldData.Station.IndexedStationData(inDT.Items(i).StationLIndex).StationData(inDT.Items(i).StationDataIndex).LastDrawRotation = ThisSpin
                                        End If

                                        Dim thisImage2 As Bitmap = Free_Rotate(MyPointTypeImages(inDT.Items(i).MultiImageIndex(kq)), ThisSpin)
                                        Dim srcTargTS As New Size
                                        ' Icon size scales as 400 / Range: a 128-pixel icon draws
                                        ' at 256 pixels at Range 200 and about 51 at Range 1000.
                                        srcTargTS.Width = (thisImage2.Width / Range * 100 * 4)
                                        srcTargTS.Height = (thisImage2.Height / Range * 100 * 4)
                                        If inDT.Items(i).MultiImageIndex(kq) = 10 Or inDT.Items(i).MultiImageIndex(kq) = 11 Then     'snow: regardless of range, always at most Cloud3000 images showing
                                            If Range = 3000 Then        ' and when 3000, a little smaller so it doesn't look huge
                                                srcTargTS.Width *= 0.66
                                                srcTargTS.Height *= 0.66
                                            End If
                                        End If
                                        If inDT.Items(i).Stretch(kq) = True Then
                                            Dim stretchscale As Single = 1
                                            Dim HorzPerMi As Single = 0
                                            Dim PixelsPerMi As Single = 0
                                            ' Stretched slots scale by StretchDist / 40, or by 8
                                            ' when StretchDist is 0 or less, with a floor of
                                            ' 0.0001. StretchDist 66 gives 1.65, so a 256-pixel
                                            ' icon becomes about 422.
                                            If inDT.Items(i).StretchDist(kq) > 0 Then
                                                PixelsPerMi = (inDT.Items(i).StretchDist(kq) / 40)
                                            Else
                                                PixelsPerMi = (8)
                                            End If
                                            stretchscale = (PixelsPerMi * 1)
                                            If stretchscale < 0.0001 Then stretchscale = 0.0001
                                            srcTargTS.Width = (srcTargTS.Width * stretchscale)
                                            srcTargTS.Height = (srcTargTS.Height * stretchscale)
                                        Else
                                            ' Unstretched slots are doubled only when
                                            ' StretchMedium is set.
                                            If inDT.Items(i).StretchMedium Then
                                                srcTargTS.Width *= 2
                                                srcTargTS.Height *= 2
                                            End If
                                        End If
                                        ' Drawn centred on the point; the rotated copy is disposed
                                        ' right after.
                                        thisG.DrawImage(thisImage2, New RectangleF(newX - srcTargTS.Width / 2, newY - srcTargTS.Height / 2, srcTargTS.Width, srcTargTS.Height))
                                        thisImage2.Dispose()
                                    End If
                                End If
                            End If
                        Next i
                    Next q
                End If

                ' With DoItSlow set, this loop sleeps 1 ms on every 21st item: the counter climbs
                ' to 20, then resets on the next item.
                Dim SleepCounter As Integer = 0
                Dim SleepMax As Integer = 20
                Dim AllPoints() As PointF = Nothing
                For i As Integer = 0 To UBound(inDT.Items)  ' draws the stations and waypoints themselves
                    If SleepCounter >= SleepMax Then
                        SleepCounter = 0
                        If DoItSlow Then Thread.Sleep(1)
                    Else
                        SleepCounter += 1
                    End If
                    Dim HDiff As Single = inDT.Items(i).Lat
                    Dim LDiff As Single = inDT.Items(i).Lon
                    Dim newY As Integer = (ThisImage.Height) / 2 - AvMath.LLFuncs.LatDif(HDiff, RefLat) * VertPerDE
                    Dim newX As Integer = AvMath.LLFuncs.LonDif(LDiff, RefLon) * HorzPerDE + (ThisImage.Width) / 2
                    ' RenderedPosition is stored before the label nudge below, so it keeps the
                    ' true point even when the label is shifted.
                    inDT.Items(i).RenderedPosition.X = newX
                    inDT.Items(i).RenderedPosition.Y = newY
                    ' At wide ranges (Range at or above SmallRange), toggled station, airport,
                    ' VOR, NDB and pirep items draw only a dot and skip PastLocs, labels and route
                    ' legs. Every other case falls to the Else branch, where the same toggles are
                    ' checked again for lists with an image.
                    If Range >= inDT.SmallRange And ((Toggle_Stations And inDT.TypeTag = TagTypeList.WxStation) Or (Toggle_Airports And inDT.TypeTag = TagTypeList.Airport) Or (Toggle_VORNDBs And inDT.TypeTag = TagTypeList.VOR) Or (Toggle_METREPs And inDT.TypeTag = TagTypeList.Pireps) Or (Toggle_VORNDBs And inDT.TypeTag = TagTypeList.NDB)) Then
                        thisG.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias              'at wide ranges, draws a dot, not the icons
                        thisG.FillEllipse(inDT.PointBrush, New RectangleF(newX - 2, newY - 2, 4, 4))
                    Else
                        If Not inDT.Image Is Nothing Then
                            If inDT.TypeTag = TagTypeList.WindTarget And Toggle_Winds Then
                                ' Wind arrows turn by each item's ForceRotate and draw at the list
                                ' image's size.
                                Dim windRot As Bitmap = Free_Rotate(inDT.Image, inDT.Items(i).ForceRotate)
                                thisG.DrawImage(windRot, New RectangleF(newX - inDT.Image.Width / 2, newY - inDT.Image.Height / 2, inDT.Image.Width, inDT.Image.Height))
                                windRot.Dispose()
                            ElseIf (Toggle_Stations And inDT.TypeTag = TagTypeList.WxStation) Or (Toggle_Airports And inDT.TypeTag = TagTypeList.Airport) Or (Toggle_VORNDBs And inDT.TypeTag = TagTypeList.VOR) Or (Toggle_VORNDBs And inDT.TypeTag = TagTypeList.NDB) Or (Toggle_METREPs And inDT.TypeTag = TagTypeList.Pireps) Then
                                ' Items flagged NoDataStation use BackupImage in place of Image.
                                If inDT.Items(i).NoDataStation Then
                                    thisG.DrawImage(inDT.BackupImage, New RectangleF(newX - inDT.BackupImage.Width / 2, newY - inDT.BackupImage.Height / 2, inDT.BackupImage.Width, inDT.BackupImage.Height))
                                Else
                                    thisG.DrawImage(inDT.Image, New RectangleF(newX - inDT.Image.Width / 2, newY - inDT.Image.Height / 2, inDT.Image.Width, inDT.Image.Height))
                                End If
                            End If
                        Else
                            ' Lists without an Image draw a plain ellipse per item unless the item
                            ' already got weather icons or the list is a sigmet polygon (And binds
                            ' before Or here). The ellipse uses the item's brush and size when
                            ' set, otherwise the list brush and 10 pixels.
                            If Not MyPointTypeImages Is Nothing And Not inDT.Items(i).MultiImageIndex Is Nothing Or inDT.TypeTag = TagTypeList.Sigmets Then

                            Else
                                thisG.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                                Dim myBrush As Brush = Nothing
                                If inDT.Items(i).PointBrush IsNot Nothing Then
                                    myBrush = inDT.Items(i).PointBrush
                                Else
                                    myBrush = inDT.PointBrush
                                End If
                                Dim PSize As Integer = Nothing
                                If inDT.Items(i).PointSize > 0 Then
                                    PSize = inDT.Items(i).PointSize
                                Else
                                    PSize = 10
                                End If
                                thisG.FillEllipse(myBrush, New RectangleF(newX - PSize / 2, newY - PSize / 2, PSize, PSize))
                            End If
                        End If
                        ' Station and airport labels are nudged: if an earlier point lies within
                        ' 30 pixels across and 8 pixels up or down, newY moves 8 pixels away from
                        ' it, so labels stack instead of overlapping. The nudged value goes into
                        ' PastLocs, not RenderedPosition.
                        If Not PastLocs Is Nothing And inDT.TypeTag <> TagTypeList.Route Then
                            If (Toggle_Stations And inDT.TypeTag = TagTypeList.WxStation) Or (Toggle_Airports And inDT.TypeTag = TagTypeList.Airport) Then
                                For j As Integer = 0 To UBound(PastLocs)
                                    If Math.Abs(PastLocs(j).X - newX) < 30 And Math.Abs(PastLocs(j).Y - newY) < 8 Then
                                        If PastLocs(j).Y < newY Then
                                            newY += 8
                                        Else
                                            newY -= 8
                                        End If
                                    End If
                                Next j
                            End If
                        End If

                        ' Each route item after the first joins the previous stored position with
                        ' a 3-pixel yellow line, drawn over a black copy offset one pixel down and
                        ' right as a shadow.
                        If Not PastLocs Is Nothing And inDT.TypeTag = TagTypeList.Route Then  ' draws route lines
                            Dim StartPoint As PointF = New PointF(PastLocs(UBound(PastLocs)).X, PastLocs(UBound(PastLocs)).Y)
                            Dim EndPoint As PointF = New PointF(newX, newY)
                            Dim MyPen As New Pen(Color.Black)
                            StartPoint.X += 1
                            StartPoint.Y += 1
                            EndPoint.X += 1
                            EndPoint.Y += 1
                            MyPen.Width = 3
                            thisG.DrawLine(MyPen, StartPoint, EndPoint)
                            MyPen = New Pen(Color.Yellow)
                            MyPen.Width = 3
                            StartPoint.X -= 1
                            StartPoint.Y -= 1
                            EndPoint.X -= 1
                            EndPoint.Y -= 1
                            thisG.DrawLine(MyPen, StartPoint, EndPoint)
                        End If
                        ' Sigmet items become polygon vertices shifted by one pixel, and
                        ' RenderedPosition is overwritten with the vertex.
                        If inDT.TypeTag = TagTypeList.Sigmets Then
                            Dim FirstPoint As PointF = New PointF(newX, newY)
                            FirstPoint.X += 1
                            FirstPoint.Y += 1
                            If AllPoints Is Nothing Then ReDim AllPoints(0) Else ReDim Preserve AllPoints(UBound(AllPoints) + 1)
                            AllPoints(UBound(AllPoints)) = FirstPoint
                            inDT.Items(i).RenderedPosition.X = FirstPoint.X
                            inDT.Items(i).RenderedPosition.Y = FirstPoint.Y
                        End If
                        ' Every item that reaches this branch is appended. When Range is below
                        ' SmallRange every item reaches it, so PastLocs(i) lines up with Items(i),
                        ' which the label loops rely on.
                        If PastLocs Is Nothing Then
                            ReDim PastLocs(0)
                        Else
                            ReDim Preserve PastLocs(UBound(PastLocs) + 1)
                        End If
                        PastLocs(UBound(PastLocs)).X = newX
                        PastLocs(UBound(PastLocs)).Y = newY
                    End If
                    ' The selected item gets a yellow ring centred on RenderedPosition: 5 pixels
                    ' across around a dot at wide range, 17 pixels across otherwise.
                    If inDT.Items(i).StationDataIndex = SelectedItemIndex And inDT.Items(i).StationLIndex = SelectedLIndex And ((Toggle_Stations And inDT.TypeTag = TagTypeList.WxStation) Or (Toggle_Airports And inDT.TypeTag = TagTypeList.Airport) Or (Toggle_Route And inDT.TypeTag = TagTypeList.Route)) Then
                        Dim CirclePointX As Integer = inDT.Items(i).RenderedPosition.X
                        Dim CirclePointY As Integer = inDT.Items(i).RenderedPosition.Y
                        thisG.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                        Dim ThisPen As New Pen(Color.Yellow, 2)
                        If Range >= inDT.SmallRange Then
                            thisG.DrawEllipse(ThisPen, New RectangleF(CirclePointX - 3, CirclePointY - 3, 5, 5))
                        Else
                            thisG.DrawEllipse(ThisPen, New RectangleF(CirclePointX - 9, CirclePointY - 9, 17, 17))
                        End If
                    End If
                Next i
                Try
                    ' The polygon fill colour comes from the first item's label. CWA, SIGMET and
                    ' AIRMET fills are faint (alpha 75), while labels starting with "WA" and all
                    ' other labels fill at alpha 150. Exceptions from the fill are caught and
                    ' dropped, so drawing continues with the labels.
                    If inDT.TypeTag = TagTypeList.Sigmets Then
                        If Not AllPoints Is Nothing Then
                            Dim GrayBrush As SolidBrush = Brushes.Aqua
                            Select Case inDT.Items(0).Label
                                Case "CWA"
                                    GrayBrush = New SolidBrush(Color.FromArgb(75, Color.YellowGreen.R, Color.YellowGreen.G, Color.YellowGreen.B))
                                Case "SIGMET"
                                    GrayBrush = New SolidBrush(Color.FromArgb(75, Color.Red.R, Color.Red.G, Color.Red.B))
                                Case "AIRMET"
                                    GrayBrush = New SolidBrush(Color.FromArgb(75, Color.Blue.R, Color.Blue.G, Color.Blue.B))
                                Case Else
                                    If inDT.Items(0).Label.StartsWith("WA") Then ' weather Alert
                                        GrayBrush = New SolidBrush(Color.FromArgb(150, Color.Red.R, Color.Red.G, Color.Red.B))
                                    Else
                                        GrayBrush = New SolidBrush(Color.FromArgb(150, Color.Aqua.R, Color.Aqua.G, Color.Aqua.B))
                                    End If
                            End Select
                            thisG.FillPolygon(GrayBrush, AllPoints)
                        End If
                    End If
                Catch ex As Exception
                End Try
                ' Labels are drawn only below SmallRange and only when the list has a non-zero
                ' LabelSize; VOR, NDB and pirep labels ignore the toggles here.
                If Not PastLocs Is Nothing AndAlso Range < inDT.SmallRange AndAlso inDT.LabelSize <> 0 Then
                    If (Toggle_Stations And inDT.TypeTag = TagTypeList.WxStation) Or (Toggle_Airports And inDT.TypeTag = TagTypeList.Airport) Or (Toggle_Route And inDT.TypeTag = TagTypeList.Route) Or inDT.TypeTag = TagTypeList.VOR Or inDT.TypeTag = TagTypeList.NDB Or inDT.TypeTag = TagTypeList.Pireps Then
                        For i As Integer = 0 To UBound(inDT.Items)  ' draws the waypoint labels
                            Dim LabelSize As Integer = 0
                            ' An item's own LabelSize and LabelBrush override the list defaults
                            ' when set, while the shadow always uses the list's
                            ' LabelHighLightBrush.
                            If inDT.Items(i).LabelSize > 0 Then
                                LabelSize = inDT.Items(i).LabelSize
                            Else
                                LabelSize = inDT.LabelSize
                            End If

                            Dim FontS As FontStyle = FontStyle.Regular
                            If inDT.Items(i).Bold Then
                                FontS = FontStyle.Bold
                            Else
                                FontS = FontStyle.Regular
                            End If
                            Dim LabelFont As New Font(FontFamily.GenericSansSerif, LabelSize, FontStyle.Regular, GraphicsUnit.Pixel)

                            Dim mybrush As Brush = Nothing
                            If inDT.Items(i).LabelBrush IsNot Nothing Then
                                mybrush = inDT.Items(i).LabelBrush
                            Else
                                mybrush = inDT.LabelBrush
                            End If

                            ' The shadow is drawn first, one pixel right and down, then the label.
                            ' Text starts 8 pixels right of the point, with its top half the font
                            ' size above the point minus 5. For LabelSize 12 at (100, 200), the
                            ' shadow draws at (109, 190) and the label at (108, 189).
                            thisG.DrawString(inDT.Items(i).Label, LabelFont, inDT.LabelHighLightBrush, PastLocs(i).X + 9, PastLocs(i).Y - 5 - LabelFont.Size / 2 + 1)
                            thisG.DrawString(inDT.Items(i).Label, LabelFont, mybrush, PastLocs(i).X + 8, PastLocs(i).Y - 5 - LabelFont.Size / 2)
                        Next i
                    End If
                End If
                ' Draws one label per sigmet polygon, and only when the Range of
                ' ASA_Data.ASAMapImage, not this instance's Range, is below 1000.
                If inDT.TypeTag = TagTypeList.Sigmets And ASA_Data.ASAMapImage.Range < 1000 Then
                    Dim LabelSize As Integer = 0
                    Dim r2 As New Random
                    ' Random.Next excludes its upper bound, so the vertex is picked from index 0
                    ' to UBound - 1; with a single vertex, Next(0, 0) returns 0.
                    Dim PickedOne As Integer = r2.Next(0, UBound(inDT.Items))
                    If inDT.Items(PickedOne).LabelSize > 0 Then
                        LabelSize = inDT.Items(PickedOne).LabelSize
                    Else
                        LabelSize = inDT.LabelSize
                    End If

                    Dim FontS As FontStyle = FontStyle.Regular
                    If inDT.Items(PickedOne).Bold Then
                        FontS = FontStyle.Bold
                    Else
                        FontS = FontStyle.Regular
                    End If
                    Dim LabelFont As New Font(FontFamily.GenericSansSerif, LabelSize, FontStyle.Regular, GraphicsUnit.Pixel)

                    Dim mybrush As Brush = Nothing
                    If inDT.Items(PickedOne).LabelBrush IsNot Nothing Then
                        mybrush = inDT.Items(PickedOne).LabelBrush
                    Else
                        mybrush = inDT.LabelBrush
                    End If

                    ' The text colour follows the same label classes as the fill: light green for
                    ' CWA, white for SIGMET, yellow for AIRMET, red for "WA" labels and aqua
                    ' otherwise, all at alpha 150.
                    Select Case inDT.Items(0).Label
                        Case "CWA"
                            Dim GrayBrush = New SolidBrush(Color.FromArgb(150, Color.LightGreen.R, Color.LightGreen.G, Color.LightGreen.B))
                            mybrush = GrayBrush
                        Case "SIGMET"
                            Dim GrayBrush = New SolidBrush(Color.FromArgb(150, Color.White.R, Color.White.G, Color.White.B))
                            mybrush = GrayBrush
                        Case "AIRMET"
                            Dim GrayBrush = New SolidBrush(Color.FromArgb(150, Color.Yellow.R, Color.Yellow.G, Color.Yellow.B))
                            mybrush = GrayBrush
                        Case Else
                            If inDT.Items(0).Label.StartsWith("WA") Then ' weather Alert
                                Dim GrayBrush = New SolidBrush(Color.FromArgb(150, Color.Red.R, Color.Red.G, Color.Red.B))
                                mybrush = GrayBrush
                            Else
                                Dim GrayBrush = New SolidBrush(Color.FromArgb(150, Color.Aqua.R, Color.Aqua.G, Color.Aqua.B))
                                mybrush = GrayBrush
                            End If
                    End Select

                    ' Unlike the station labels there is no 5-pixel upward shift: the text top
                    ' sits half the font size above the vertex.
                    thisG.DrawString(inDT.Items(PickedOne).Label, LabelFont, inDT.LabelHighLightBrush, PastLocs(PickedOne).X + 9, PastLocs(PickedOne).Y - LabelFont.Size / 2 + 1)
                    thisG.DrawString(inDT.Items(PickedOne).Label, LabelFont, mybrush, PastLocs(PickedOne).X + 8, PastLocs(PickedOne).Y - LabelFont.Size / 2)
                End If
                thisG.Dispose()
                Dim EndTime As DateTime = Now
                Dim ts As System.TimeSpan = (EndTime.Subtract(StartTime))
                ' The returned struct gives the caller the Items in sorted order with
                ' RenderedPosition set.
                Return inDT
            End If
        Catch ex As Exception
            ' On any exception the message is logged and the function falls through to return an
            ' empty DataTagStruct.
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Draw_DataTagList error " & ex.Message, "", False, True)
        End Try
    End Function
    ''' <summary>
    ''' Turns a station list into one CloudTarget list of weather symbols. Each station whose
    ''' weather passes the toggles becomes one item with one slot per symbol, added in the order
    ''' volcano, cloud, visibility, precipitation, and a second pass gives every slot a per-station
    ''' stretch. The Filter, VFilter and PFilter flags are also set on the input items, whose array
    ''' is shared with the caller.
    ''' </summary>
    Function CreateWxDataTagList(ByVal inDTL As DataTagStruct, ByVal xsize As Integer, ByVal interpflag As Boolean, Optional ByVal slowflag As Boolean = False) As DataTagStruct
        ' Above Range 3000, or before any weather is loaded (IndexedPointData(104) empty, the check
        ' the winds list makes), no weather symbols are built and an empty struct is returned.
        If inDTL.Items IsNot Nothing AndAlso Range <= 3000 AndAlso WorldData.Weather.IndexedPointData(104).PointData IsNot Nothing Then 'do any processing if a wx station list exists
            Dim OutT As DataTagStruct
            OutT.TypeTag = TagTypeList.CloudTarget
            ' SmallRange 10000 is above every Range this path allows (3000 or less).
            OutT.SmallRange = 10000
            Dim gStartTime As DateTime = Nothing
            Dim TotalSectionTime As Single = 0
            Dim SleepCounter As Integer = 0
            Dim SleepMax As Integer = 20
            For i As Integer = 0 To UBound(inDTL.Items)
                If SleepCounter >= SleepMax Then
                    SleepCounter = 0
                    If DoItSlow Then Thread.Sleep(1)
                Else
                    SleepCounter += 1
                End If
                Dim StationFilter As Boolean = False
                Dim IsVolcano As Boolean = False
                ' A station whose ICAOID is exactly WAPS (it starts with WAPS and is four
                ' characters long) is marked IsVolcano. That alone is enough to include it, and it
                ' gets a single icon.
                If WorldData.Station.IndexedStationData(inDTL.Items(i).StationLIndex).StationData(inDTL.Items(i).StationDataIndex).ICAOID.StartsWith("WAPS") And _
                    WorldData.Station.IndexedStationData(inDTL.Items(i).StationLIndex).StationData(inDTL.Items(i).StationDataIndex).ICAOID.Length = 4 Then
                    IsVolcano = True
                    OutT.HasClouds = True
                End If

                gStartTime = Now

                Dim tempWx As WorldData.Weather.WeatherType = Nothing
                ' From Range 500 up the station's own report is used; below 500 the weather is
                ' interpolated at the station position, with slowflag passed through.
                If Range >= 500 Then
                    tempWx = WorldData.Weather.GetPointData(WorldData.Station.IndexedStationData(inDTL.Items(i).StationLIndex).StationData(inDTL.Items(i).StationDataIndex).ICAOID)
                    Dim FoundChows As Boolean = False
                    ' Raw clouds are kept only if at least one layer has TypeCloud above 1;
                    ' otherwise Clouds is cleared, and the report yields no cloud symbol.
                    If tempWx.Clouds IsNot Nothing Then
                        For ThisCloud As Integer = 0 To UBound(tempWx.Clouds)
                            If tempWx.Clouds(ThisCloud).TypeCloud > 1 Then
                                FoundChows = True
                                Exit For
                            End If
                        Next ThisCloud
                        If FoundChows = False Then
                            tempWx.Clouds = Nothing
                        End If
                    End If
                    ' A visibility of 0 is read as 10.1, which is above the under-10 cut, so it
                    ' adds no visibility symbol.
                    If tempWx.VisibilitySM = 0 Then
                        tempWx.VisibilitySM = 10.1
                    End If
                Else
                    tempWx = ASA_Interpolation.GetInterpolatedWx(inDTL.Items(i).Lat, inDTL.Items(i).Lon, 0, slowflag, WorldData.Station.IndexedStationData(inDTL.Items(i).StationLIndex).StationData(inDTL.Items(i).StationDataIndex).ICAOID, False, True, False)
                End If
                Dim TempTimeSpan1 As System.TimeSpan = (Now.Subtract(gStartTime))

                TotalSectionTime += TempTimeSpan1.Milliseconds
                ' And binds before Or, so a station is included when it has clouds with
                ' Toggle_Clouds on, precipitation with Toggle_Precip on, the IsVolcano mark, or
                ' visibility under 10 with Toggle_Vis on. Each block below repeats its own part of
                ' this test, so it only writes to the item appended here.
                If StationFilter = False And tempWx.Clouds IsNot Nothing And Toggle_Clouds Or tempWx.PrecipType > 0 And Toggle_Precip Or IsVolcano Or tempWx.VisibilitySM < 10 And Toggle_Vis Then
                    If OutT.Items Is Nothing Then ReDim OutT.Items(0) Else ReDim Preserve OutT.Items(UBound(OutT.Items) + 1)
                    OutT.Items(UBound(OutT.Items)).Lat = inDTL.Items(i).Lat
                    OutT.Items(UBound(OutT.Items)).Lon = inDTL.Items(i).Lon
                    OutT.Items(UBound(OutT.Items)).StationDataIndex = inDTL.Items(i).StationDataIndex
                    OutT.Items(UBound(OutT.Items)).StationLIndex = inDTL.Items(i).StationLIndex
                    ' Filter is set whenever clouds exist, even if the item was included for
                    ' another reason.
                    If tempWx.Clouds IsNot Nothing Then
                        OutT.Items(UBound(OutT.Items)).Filter = True
                        inDTL.Items(i).Filter = True
                    End If
                End If
                If IsVolcano Then
                    ' The volcano symbol is icon 10 when Lat is above 0 and icon 11 otherwise,
                    ' stored in a fresh one-slot array.
                    ReDim OutT.Items(UBound(OutT.Items)).MultiImageIndex(0)
                    If OutT.Items(UBound(OutT.Items)).Lat > 0 Then
                        OutT.Items(UBound(OutT.Items)).MultiImageIndex(0) = 10
                    Else
                        OutT.Items(UBound(OutT.Items)).MultiImageIndex(0) = 11
                    End If
                    ' Stretch and StretchDist grow by one slot in step with MultiImageIndex. The
                    ' three arrays must stay the same length, because the stretch pass walks
                    ' Stretch while the draw passes walk MultiImageIndex.
                    If OutT.Items(UBound(OutT.Items)).Stretch Is Nothing Then ReDim OutT.Items(UBound(OutT.Items)).Stretch(0) Else ReDim Preserve OutT.Items(UBound(OutT.Items)).Stretch(UBound(OutT.Items(UBound(OutT.Items)).Stretch) + 1)
                    If OutT.Items(UBound(OutT.Items)).StretchDist Is Nothing Then ReDim OutT.Items(UBound(OutT.Items)).StretchDist(0) Else ReDim Preserve OutT.Items(UBound(OutT.Items)).StretchDist(UBound(OutT.Items(UBound(OutT.Items)).StretchDist) + 1)
                End If
                If StationFilter = False And IsVolcano = False AndAlso tempWx.Clouds IsNot Nothing And Toggle_Clouds Then
                    OutT.HasClouds = True
                    ' The strict > keeps the first layer with the greatest coverage, and that
                    ' layer's base is the one tested against 20000 feet.
                    Dim MaxCoverage As Byte = 0
                    Dim MaxBase As Long = 0
                    For CloudLayer As Integer = 0 To UBound(tempWx.Clouds)
                        If tempWx.Clouds(CloudLayer).Coverage > MaxCoverage Then
                            MaxCoverage = tempWx.Clouds(CloudLayer).Coverage
                            MaxBase = tempWx.Clouds(CloudLayer).BaseAltitudeFT
                        End If
                    Next CloudLayer
                    If OutT.Items(UBound(OutT.Items)).MultiImageIndex Is Nothing Then ReDim OutT.Items(UBound(OutT.Items)).MultiImageIndex(0) Else ReDim Preserve OutT.Items(UBound(OutT.Items)).MultiImageIndex(UBound(OutT.Items(UBound(OutT.Items)).MultiImageIndex) + 1)
                    If OutT.Items(UBound(OutT.Items)).Stretch Is Nothing Then ReDim OutT.Items(UBound(OutT.Items)).Stretch(0) Else ReDim Preserve OutT.Items(UBound(OutT.Items)).Stretch(UBound(OutT.Items(UBound(OutT.Items)).Stretch) + 1)
                    If OutT.Items(UBound(OutT.Items)).StretchDist Is Nothing Then ReDim OutT.Items(UBound(OutT.Items)).StretchDist(0) Else ReDim Preserve OutT.Items(UBound(OutT.Items)).StretchDist(UBound(OutT.Items(UBound(OutT.Items)).StretchDist) + 1)
                    ' cplace is the index of the slot just added; vplace and pplace below do the
                    ' same for their symbols.
                    OutT.Items(UBound(OutT.Items)).cplace = UBound(OutT.Items(UBound(OutT.Items)).Stretch)
                    ' Thunderstorms take precedence. Otherwise a base at or above 20000 ft gives
                    ' index 3 whatever the coverage. Coverage 0 or above 8 matches no case and
                    ' leaves the new slot at 0.
                    If tempWx.ThunderStorms Then 'add thunderstorms
                        OutT.Items(UBound(OutT.Items)).MultiImageIndex(UBound(OutT.Items(UBound(OutT.Items)).MultiImageIndex)) = 0
                    ElseIf MaxBase >= 20000 Then
                        OutT.Items(UBound(OutT.Items)).MultiImageIndex(UBound(OutT.Items(UBound(OutT.Items)).MultiImageIndex)) = 3
                    Else
                        Select Case MaxCoverage
                            Case 1, 2
                                OutT.Items(UBound(OutT.Items)).MultiImageIndex(UBound(OutT.Items(UBound(OutT.Items)).MultiImageIndex)) = 3
                            Case 3, 4
                                OutT.Items(UBound(OutT.Items)).MultiImageIndex(UBound(OutT.Items(UBound(OutT.Items)).MultiImageIndex)) = 4
                            Case 5, 6, 7
                                OutT.Items(UBound(OutT.Items)).MultiImageIndex(UBound(OutT.Items(UBound(OutT.Items)).MultiImageIndex)) = 5
                            Case 8
                                OutT.Items(UBound(OutT.Items)).MultiImageIndex(UBound(OutT.Items(UBound(OutT.Items)).MultiImageIndex)) = 6
                        End Select
                    End If
                End If
                If tempWx.VisibilitySM < 10 And IsVolcano = False And Toggle_Vis Then
                    OutT.HasVis = True
                    OutT.Items(UBound(OutT.Items)).VFilter = True
                    inDTL.Items(i).VFilter = True
                    If OutT.Items(UBound(OutT.Items)).MultiImageIndex Is Nothing Then ReDim OutT.Items(UBound(OutT.Items)).MultiImageIndex(0) Else ReDim Preserve OutT.Items(UBound(OutT.Items)).MultiImageIndex(UBound(OutT.Items(UBound(OutT.Items)).MultiImageIndex) + 1)
                    If OutT.Items(UBound(OutT.Items)).Stretch Is Nothing Then ReDim OutT.Items(UBound(OutT.Items)).Stretch(0) Else ReDim Preserve OutT.Items(UBound(OutT.Items)).Stretch(UBound(OutT.Items(UBound(OutT.Items)).Stretch) + 1)
                    If OutT.Items(UBound(OutT.Items)).StretchDist Is Nothing Then ReDim OutT.Items(UBound(OutT.Items)).StretchDist(0) Else ReDim Preserve OutT.Items(UBound(OutT.Items)).StretchDist(UBound(OutT.Items(UBound(OutT.Items)).StretchDist) + 1)
                    OutT.Items(UBound(OutT.Items)).vplace = UBound(OutT.Items(UBound(OutT.Items)).Stretch)
                    ' Select Case takes the first match, so exactly 3 gives 12 and exactly 6 gives
                    ' 13. A visibility of 4.5 gives 13, and anything from just above 6 to under 10
                    ' gives 14.
                    Select Case tempWx.VisibilitySM
                        Case 0 To 3
                            OutT.Items(UBound(OutT.Items)).MultiImageIndex(UBound(OutT.Items(UBound(OutT.Items)).MultiImageIndex)) = 12
                        Case 3 To 6
                            OutT.Items(UBound(OutT.Items)).MultiImageIndex(UBound(OutT.Items(UBound(OutT.Items)).MultiImageIndex)) = 13
                        Case Else
                            OutT.Items(UBound(OutT.Items)).MultiImageIndex(UBound(OutT.Items(UBound(OutT.Items)).MultiImageIndex)) = 14
                    End Select
                End If
                ' Precipitation is the last slot added, so an item with clouds and rain has cloud
                ' in slot 0 and rain in slot 1, and the draw passes put rain over cloud.
                If tempWx.PrecipType > 0 And IsVolcano = False And Toggle_Precip Then
                    OutT.HasPrecip = True
                    OutT.Items(UBound(OutT.Items)).PFilter = True
                    inDTL.Items(i).PFilter = True
                    If OutT.Items(UBound(OutT.Items)).MultiImageIndex Is Nothing Then ReDim OutT.Items(UBound(OutT.Items)).MultiImageIndex(0) Else ReDim Preserve OutT.Items(UBound(OutT.Items)).MultiImageIndex(UBound(OutT.Items(UBound(OutT.Items)).MultiImageIndex) + 1)
                    If OutT.Items(UBound(OutT.Items)).Stretch Is Nothing Then ReDim OutT.Items(UBound(OutT.Items)).Stretch(0) Else ReDim Preserve OutT.Items(UBound(OutT.Items)).Stretch(UBound(OutT.Items(UBound(OutT.Items)).Stretch) + 1)
                    If OutT.Items(UBound(OutT.Items)).StretchDist Is Nothing Then ReDim OutT.Items(UBound(OutT.Items)).StretchDist(0) Else ReDim Preserve OutT.Items(UBound(OutT.Items)).StretchDist(UBound(OutT.Items(UBound(OutT.Items)).StretchDist) + 1)
                    OutT.Items(UBound(OutT.Items)).pplace = UBound(OutT.Items(UBound(OutT.Items)).Stretch)
                    ' Thunderstorms force icon 9. Otherwise PrecipRate 1 to 5 selects icons 5 to
                    ' 9, and any other rate leaves the new slot at 0.
                    If tempWx.ThunderStorms Then
                        OutT.Items(UBound(OutT.Items)).MultiImageIndex(UBound(OutT.Items(UBound(OutT.Items)).MultiImageIndex)) = 9
                    Else
                        Select Case tempWx.PrecipRate
                            Case 1 : OutT.Items(UBound(OutT.Items)).MultiImageIndex(UBound(OutT.Items(UBound(OutT.Items)).MultiImageIndex)) = 5 'rain icon 1
                            Case 2 : OutT.Items(UBound(OutT.Items)).MultiImageIndex(UBound(OutT.Items(UBound(OutT.Items)).MultiImageIndex)) = 6 'rain icon 2
                            Case 3 : OutT.Items(UBound(OutT.Items)).MultiImageIndex(UBound(OutT.Items(UBound(OutT.Items)).MultiImageIndex)) = 7 'rain icon 3
                            Case 4 : OutT.Items(UBound(OutT.Items)).MultiImageIndex(UBound(OutT.Items(UBound(OutT.Items)).MultiImageIndex)) = 8 'rain icon 4
                            Case 5 : OutT.Items(UBound(OutT.Items)).MultiImageIndex(UBound(OutT.Items(UBound(OutT.Items)).MultiImageIndex)) = 9 'hail icon 2
                        End Select
                    End If
                End If
            Next i
            ' Runs only when some item was built and a weather toggle is on. Volcano-only lists
            ' built with all toggles off keep Stretch False and draw unstretched.
            If OutT.Items IsNot Nothing AndAlso (Toggle_Clouds Or Toggle_Vis Or Toggle_Precip) Then

                Dim SleepCounter2 As Integer = 0
                Dim SleepMax2 As Integer = 20
                For i As Integer = 0 To UBound(OutT.Items)
                    If SleepCounter2 >= SleepMax2 Then
                        SleepCounter2 = 0
                        If DoItSlow Then Thread.Sleep(1)
                    Else
                        SleepCounter2 += 1
                    End If
                    ' Every slot of an item gets the same StretchDist, derived from the character
                    ' codes of the ICAOID's last two characters, so a station's symbols keep the
                    ' same size from build to build. ICAOID must be at least two characters long,
                    ' or Substring throws.
                    For q As Integer = 0 To UBound(OutT.Items(i).Stretch)   ' Loop once for clouds, once for precip, once for vis
                        OutT.Items(i).Stretch(q) = True
                        Dim Cusc As Integer = Asc(WorldData.Station.IndexedStationData(OutT.Items(i).StationLIndex).StationData(OutT.Items(i).StationDataIndex).ICAOID.Substring(WorldData.Station.IndexedStationData(OutT.Items(i).StationLIndex).StationData(OutT.Items(i).StationDataIndex).ICAOID.Length - 1))
                        Dim Cusa As Integer = Asc(WorldData.Station.IndexedStationData(OutT.Items(i).StationLIndex).StationData(OutT.Items(i).StationDataIndex).ICAOID.Substring(WorldData.Station.IndexedStationData(OutT.Items(i).StationLIndex).StationData(OutT.Items(i).StationDataIndex).ICAOID.Length - 2, 1))
                        ' Worked example for an ICAOID ending "BC": (66 + 67) / 4 = 33.25, stored
                        ' as 33, which falls in 0 to 35 and doubles to 66. Values above 50 are
                        ' left as they are.
                        Dim Cusdisy As Integer = ((Cusc + Cusa) / 4)
                        Select Case Cusdisy
                            Case 0 To 35
                                Cusdisy = Cusdisy * 2
                            Case 36 To 40
                                Cusdisy = Cusdisy + 20
                            Case 41 To 50
                                Cusdisy = Cusdisy + 40
                        End Select

                        ' Beyond Range 1000 the distance scales by Range / 1500, so 66 becomes 132
                        ' at Range 3000. Draw_DataTagList later divides it by 40 for the icon
                        ' scale.
                        If Range > 1000 Then
                            Cusdisy = CInt(Cusdisy * (Range / 1500))
                        End If
                        OutT.Items(i).StretchDist(q) = Cusdisy
                    Next q
                Next i
            End If
            Return OutT
        End If
    End Function
    ''' <summary>
    ''' Samples interpolated winds on a regular grid over the current view and returns a WindTarget
    ''' list with one arrow per grid point whose chosen level has SpeedKT above 2. It returns an
    ''' empty struct when no weather is loaded or Toggle_Winds is off.
    ''' </summary>
    Function CreateWindsDataTagList() As DataTagStruct
        If WorldData.Weather.IndexedPointData(104).PointData IsNot Nothing And Toggle_Winds Then
            Dim OutT As DataTagStruct
            OutT.TypeTag = TagTypeList.WindTarget
            OutT.SmallRange = 10000
            Dim xtcntr = 0
            ' The bounds are the view extent, RefLat/RefLon plus or minus half of Range/60
            ' degrees; yUL and yLR hold latitudes, xUL and xLR longitudes.
            Dim yUL As Single = (RefLat - Range / 60 / 2)
            Dim xUL As Single = (RefLon - Range / 60 / 2)
            Dim yLR As Single = (RefLat + Range / 60 / 2)
            Dim xLR As Single = (RefLon + Range / 60 / 2)

            Dim cloudspacing As Single = 1

            ' Grid spacing in degrees, chosen by exact Range; a Range not listed keeps 1 degree.
            ' Range 200 spans 3.333 degrees at 1-degree spacing, giving 4 latitudes by 4
            ' longitudes, or 16 samples.
            Select Case Range
                Case 5 : cloudspacing = 1 * 0.1
                Case 10 : cloudspacing = 1.4 * 0.1
                Case 20 : cloudspacing = 2 * 0.1
                Case 30 : cloudspacing = 3 * 0.1
                Case 50 : cloudspacing = 4 * 0.1
                Case 75 : cloudspacing = 5 * 0.1
                Case 100 : cloudspacing = 6 * 0.1
                Case 150 : cloudspacing = 8 * 0.1
                Case 200 : cloudspacing = 1 * 1
                Case 300 : cloudspacing = 1.4 * 1
                Case 500 : cloudspacing = 2 * 1
                Case 1000 : cloudspacing = 3.6 * 1
                Case 2000 : cloudspacing = 8 * 1
                Case 3000 : cloudspacing = 12 * 1
                Case 5000 : cloudspacing = 19 * 1
            End Select

            ' The loop variable x walks latitude and y walks longitude, matching how they are
            ' stored as Lat and Lon.
            For x As Single = yUL To yLR Step cloudspacing
                For y As Single = xUL To xLR Step cloudspacing
                    Dim tempWx As WorldData.Weather.WeatherType = ASA_Interpolation.GetInterpolatedWx(x, y, 0, False, Nothing, False, False, False)
                    ' A point is skipped when the interpolated weather has no Layers or fewer than
                    ' WindsLevel + 1 of them.
                    If tempWx.Layers IsNot Nothing Then
                        'drawing windbarb
                        If UBound(tempWx.Layers) >= WindsLevel Then
                            If tempWx.Layers(WindsLevel).SpeedKT > 2 Then
                                If OutT.Items Is Nothing Then ReDim OutT.Items(0) Else ReDim Preserve OutT.Items(UBound(OutT.Items) + 1)
                                OutT.Items(UBound(OutT.Items)).Lat = x
                                OutT.Items(UBound(OutT.Items)).Lon = y
                                OutT.Image = WindArrowImage
                                ' ForceRotate = 180 - DirectionT: a wind from 270 gives -90, which
                                ' Free_Rotate turns 90 degrees clockwise on screen. Image is set
                                ' only once some item has been added.
                                OutT.Items(UBound(OutT.Items)).ForceRotate = -(tempWx.Layers(WindsLevel).DirectionT - 180)
                            End If
                        End If
                    End If
                Next y
            Next x
            Return OutT
        End If
    End Function
    ''' <summary>
    ''' Repaints the tile background over whatever is on the canvas without refilling BGFillBrush;
    ''' it does nothing before Init_Image has run.
    ''' </summary>
    Sub Clear()  'Clears the image
        If Not ThisImage Is Nothing Then
            Render_BlueMarble_BG()
        End If
    End Sub
    ''' <summary>
    ''' Moves the centre by Range/60 times MovementFactor degrees toward "Up", "Down", "Right" or
    ''' "Left"; any other string does nothing. A step that would reach a pole or the antimeridian
    ''' wraps instead: RefLat 88 going Up at Range 200 gives 88 + 3.333 - 180 = -88.667, and RefLon
    ''' 179 going Right gives -177.667.
    ''' </summary>
    Sub PanReferencePosition(ByVal Direction As String, Optional ByVal MovementFactor As Single = 1.0)  'Pans the image Up, Down, Right or Left by the specified image movement factor
        Dim BgImageRange As Single = ((Range / 60) * MovementFactor) 'SELECTED RANGE DEGREES
        Dim ManualMap_KeyBoardOffset As Single = BgImageRange
        Select Case Direction
            Case "Up"
                If RefLat + BgImageRange < 90 Then RefLat = RefLat + ManualMap_KeyBoardOffset Else RefLat = RefLat + BgImageRange - 180
            Case "Down"
                If RefLat - BgImageRange > -90 Then RefLat = RefLat - ManualMap_KeyBoardOffset Else RefLat = RefLat - BgImageRange + 180
            Case "Right"
                If RefLon + BgImageRange < 180 Then RefLon = RefLon + ManualMap_KeyBoardOffset Else RefLon = RefLon + BgImageRange - 360
            Case "Left"
                If RefLon - BgImageRange > -180 Then RefLon = RefLon - ManualMap_KeyBoardOffset Else RefLon = RefLon - BgImageRange + 360
        End Select
    End Sub
    Sub Render_BlueMarble_BG()  'Paints the background based on current RefLat/RefLon/Range
        New_BG_Render()
    End Sub
    ''' <summary>
    ''' Builds the tile name from the tile's top latitude and west longitude, after folding each
    ''' back into range once, using signed three-digit fields: 54 and -108 give
    ''' "bluemarble\+054--108.jpg". New_BG_Render puts MapLocation in front of this, and MapLocation
    ''' already ends in a bluemarble resolution folder.
    ''' </summary>
    Function Get_Tile_File(ByVal lat As Integer, ByVal lon As Integer) As String 'given a Lat/Lon, returns a filename of an existing image tile
        Dim retval As String = Nothing
        ' Quick fix to  render the correct tiles from other parts of the map.
        If lat > 90 Then lat = lat - 180
        If lat <= -90 Then lat = lat + 180
        If lon >= 180 Then lon = lon - 360
        If lon < -180 Then lon = lon + 360
        Return "bluemarble\" & lat.ToString("+000;-000;+000") & "-" & lon.ToString("+000;-000;+000") & ".jpg"
    End Function
    ''' <summary>
    ''' Returns the north edge of the tile containing pos, which New_BG_Render uses as DegreeMaxY.
    ''' With 18-degree tiles, 41.667 gives (2 + 1) x 18 = 54 and -10 gives 0, while an exact
    ''' positive boundary such as 36 goes to the tile above (54).
    ''' </summary>
    Function Get_Tile_Lat(ByVal pos As Single, ByVal mapdeg As Single) As Single 'given a Position and Degrees Per tile, gives the Latitude of the LL corner
        If pos > 0 Then
            Return ((Fix(pos / mapdeg) + 1) * mapdeg)
        Else
            Return ((Fix(pos / mapdeg)) * mapdeg)
        End If
    End Function
    ''' <summary>
    ''' Returns the west edge of the tile containing pos: with 18-degree tiles, -101.667 gives (-5 -
    ''' 1) x 18 = -108 and 20 gives 18, while an exact negative boundary such as -90 goes to the
    ''' tile to the west (-108).
    ''' </summary>
    Function Get_Tile_Lon(ByVal pos As Single, ByVal mapdeg As Single) As Single 'given a Position and Degrees Per tile, gives the Longitude of the LL corner
        If pos < 0 Then
            Return ((Fix(pos / mapdeg) - 1) * mapdeg)
        Else
            Return ((Fix(pos / mapdeg)) * mapdeg)
        End If
    End Function
    ''' <summary>
    ''' Paints the view from up to four tile pieces, one per view corner, each cut from that corner
    ''' inward to its tile's edge. The struct names do not match their corners: UpperRight holds the
    ''' top-left (north-west), LowerRight the top-right, LowerLeft the bottom-left and UpperLeft the
    ''' bottom-right. A piece whose tile equals the one drawn just before is skipped, so a view
    ''' inside a single tile is drawn once, by the first piece.
    ''' </summary>
    Sub New_BG_Render()      'Renders the Background BM Marble Images based on LLRefPos and Range

        If ThisImage Is Nothing Then Exit Sub

        Dim thisG As Drawing.Graphics
        Dim vertperde As Single = (ThisImage.Height) / (Range / 60)
        Dim horzperde As Single = (ThisImage.Width) / (Range / 60)

        Dim UpperRight As LLPosStruct
        UpperRight.Lat = RefLat + ((Range / 60) / 2)
        UpperRight.Lon = RefLon - ((Range / 60) / 2)

        Dim LowerRight As LLPosStruct
        LowerRight.Lat = RefLat + ((Range / 60) / 2)
        LowerRight.Lon = RefLon + ((Range / 60) / 2)

        Dim LowerLeft As LLPosStruct
        LowerLeft.Lat = RefLat - ((Range / 60) / 2)
        LowerLeft.Lon = RefLon - ((Range / 60) / 2)

        Dim UpperLeft As LLPosStruct
        UpperLeft.Lat = RefLat - ((Range / 60) / 2)
        UpperLeft.Lon = RefLon + ((Range / 60) / 2)

        'get the map projection and type of map
        Dim MapDegree As Double = 0
        Dim MapWidth As Integer = 0
        Dim MapLocation As String = Nothing
        Dim imageSizeOffset As Single = 0

        ' The tile set depends on Range: up to 500 uses 18-degree tiles 2160 pixels wide (120
        ' pixels per degree), 501 to 2000 uses 45-degree tiles at 30 pixels per degree, and above
        ' 2000 uses 90-degree tiles at 7.5.
        Select Case Range
            Case 1 To 500
                MapDegree = 18
                MapWidth = 2160
                MapLocation = ASAAppPath & "bluemarble\hi_res\"
                imageSizeOffset = 0
            Case 501 To 2000
                MapDegree = 45
                MapWidth = 1350
                MapLocation = ASAAppPath & "bluemarble\lo_res\"
                imageSizeOffset = 0
            Case Is > 2000
                MapDegree = 90
                MapWidth = 675
                MapLocation = ASAAppPath & "bluemarble\super_lo_res\"
                imageSizeOffset = 0
        End Select

        Dim PixelPerDegree As Double = (MapDegree / MapWidth)

        Dim DegreeMinX As Double = 0
        Dim DegreeMaxY As Double = 0
        Dim DegreeMaxX As Double = 0
        Dim DegreeMinY As Double = 0
        Dim MapFileName As String = Nothing
        Dim UseMap As Bitmap = Nothing
        Dim RectSrc As New Rectangle
        Dim RectDes As New Rectangle

        Dim PixPerD As Double = MapWidth / MapDegree

        Dim LastMap As String = Nothing

        ' Set up the color matrix
        Dim x2 As Single

        x2 = 0.1 'black level
        Dim plus1 As Single = 1 + x2

        Dim cm As ColorMatrix
        ' In this colour matrix each of R, G and B becomes 1.1 x value + 0.1 on a 0-to-1 scale,
        ' with alpha unchanged, so black lifts to 0.1 and mid-grey 0.5 to 0.65.
        Dim ptsArray As Single()() = {New Single() {plus1, 0, 0, 0, 0}, _
        New Single() {0, plus1, 0, 0, 0}, _
        New Single() {0, 0, plus1, 0, 0}, _
        New Single() {0, 0, 0, 1, 0}, _
        New Single() {x2, x2, x2, 0, 1}}

        cm = New ColorMatrix(ptsArray)
        Dim thisImageAttributes As New System.Drawing.Imaging.ImageAttributes

        If DoItSlow Then Thread.Sleep(200)
        thisImageAttributes.SetColorMatrix(cm)
        If DoItSlow Then Thread.Sleep(200)

        'Upper Left (1)
        'find the degree tile that the top/left hand of the desired map should be
        DegreeMaxY = Get_Tile_Lat(UpperRight.Lat, MapDegree)
        DegreeMinX = Get_Tile_Lon(UpperRight.Lon, MapDegree)

        DegreeMinY = DegreeMaxY - MapDegree
        DegreeMaxX = DegreeMinX + MapDegree
        ' find out if whole map should be drawn... if not draw only needed part
        If DegreeMinY < LowerLeft.Lat Then
            DegreeMinY = LowerLeft.Lat
        End If

        If DegreeMaxX > LowerRight.Lon Then
            DegreeMaxX = LowerRight.Lon
        End If

        MapFileName = Get_Tile_File(DegreeMaxY, DegreeMinX)

        'find out the size of the rectangle to be cut from the tile
        RectSrc.Height = ((UpperRight.Lat - DegreeMinY) * PixPerD)
        RectSrc.Width = ((DegreeMaxX - UpperRight.Lon) * PixPerD)
        'find out where in the image the rectangle should be cut from
        RectSrc.Y = ((DegreeMaxY - UpperRight.Lat) * PixPerD)
        RectSrc.X = ((UpperRight.Lon - DegreeMinX) * PixPerD)

        'find out the size of the rectangle to be placed on the display
        RectDes.Y = 0
        RectDes.X = 0
        RectDes.Height = ((UpperRight.Lat - DegreeMinY) * vertperde)
        RectDes.Width = ((DegreeMaxX - UpperRight.Lon) * horzperde)

        ' The destination size is capped at the canvas size.
        If RectDes.Height > ThisImage.Height Then RectDes.Height = ThisImage.Height
        If RectDes.Width > ThisImage.Width Then RectDes.Width = ThisImage.Width

        ' Image.FromFile throws if the tile file is missing, and nothing in this method catches
        ' it.
        UseMap = System.Drawing.Image.FromFile(FSImaging.FilePath.Local(MapLocation & MapFileName))
        thisG = System.Drawing.Graphics.FromImage(ThisImage)
        If DoItSlow Then Thread.Sleep(300)
        thisG.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
        thisG.DrawImage(UseMap, RectDes, RectSrc.X, RectSrc.Y, RectSrc.Width, RectSrc.Height, GraphicsUnit.Pixel, thisImageAttributes)

        LastMap = MapFileName

        'Upper Right (2)
        DegreeMaxY = Get_Tile_Lat(LowerRight.Lat, MapDegree)
        DegreeMinX = Get_Tile_Lon(LowerRight.Lon, MapDegree)

        DegreeMinY = DegreeMaxY - MapDegree
        DegreeMaxX = DegreeMinX + MapDegree

        MapFileName = Get_Tile_File(DegreeMaxY, DegreeMinX)

        'find out the size of the rectangle to be cut from the tile
        RectSrc.Height = ((LowerRight.Lat - DegreeMinY) * PixPerD)
        RectSrc.Width = ((LowerRight.Lon - DegreeMinX) * PixPerD)
        'find out where in the image the rectangle should be cut from
        RectSrc.Y = ((DegreeMaxY - LowerRight.Lat) * PixPerD)
        RectSrc.X = 0

        'find out the size of the rectangle to be placed on the display
        RectDes.Y = 0
        ' Anchored to the right edge: X is the canvas width minus the piece's width minus 1.
        RectDes.X = ThisImage.Width - imageSizeOffset - ((LowerRight.Lon - DegreeMinX) * horzperde) - 1
        RectDes.Height = ((LowerRight.Lat - DegreeMinY) * vertperde)
        RectDes.Width = ((LowerRight.Lon - DegreeMinX) * horzperde)

        ' LastMap is the tile drawn most recently; a corner that falls in that same tile is
        ' skipped.
        If MapFileName <> LastMap Then
            UseMap.Dispose()
            UseMap = System.Drawing.Image.FromFile(FSImaging.FilePath.Local(MapLocation & MapFileName))
            If DoItSlow Then Thread.Sleep(300)
            thisG = System.Drawing.Graphics.FromImage(ThisImage)
            thisG.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
            thisG.DrawImage(UseMap, RectDes, RectSrc.X, RectSrc.Y, RectSrc.Width, RectSrc.Height, GraphicsUnit.Pixel, thisImageAttributes)
            LastMap = MapFileName
        End If

        'Lower Right (3)
        DegreeMaxY = Get_Tile_Lat(UpperLeft.Lat, MapDegree)
        DegreeMinX = Get_Tile_Lon(UpperLeft.Lon, MapDegree)

        DegreeMinY = DegreeMaxY - MapDegree
        DegreeMaxX = DegreeMinX + MapDegree

        MapFileName = Get_Tile_File(DegreeMaxY, DegreeMinX)

        'find out the size of the rectangle to be cut from the tile
        RectSrc.Height = ((DegreeMaxY - UpperLeft.Lat) * PixPerD)
        RectSrc.Width = ((UpperLeft.Lon - DegreeMinX) * PixPerD)

        'find out where in the image the rectangle should be cut from
        RectSrc.Y = 0
        RectSrc.X = 0

        'find out the size of the rectangle to be placed on the display
        RectDes.Y = ThisImage.Height - imageSizeOffset - ((DegreeMaxY - UpperLeft.Lat) * vertperde) - 1
        RectDes.X = ThisImage.Width - imageSizeOffset - ((UpperLeft.Lon - DegreeMinX) * horzperde) - 1
        RectDes.Height = ((DegreeMaxY - UpperLeft.Lat) * vertperde)
        RectDes.Width = ((UpperLeft.Lon - DegreeMinX) * horzperde)

        If MapFileName <> LastMap Then
            UseMap.Dispose()
            UseMap = System.Drawing.Image.FromFile(FSImaging.FilePath.Local(MapLocation & MapFileName))
            If DoItSlow Then Thread.Sleep(300)
            thisG = System.Drawing.Graphics.FromImage(ThisImage)
            thisG.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
            thisG.DrawImage(UseMap, RectDes, RectSrc.X, RectSrc.Y, RectSrc.Width, RectSrc.Height, GraphicsUnit.Pixel, thisImageAttributes)
            LastMap = MapFileName
        End If

        'Lower Left (4)
        DegreeMaxY = Get_Tile_Lat(LowerLeft.Lat, MapDegree)
        DegreeMinX = Get_Tile_Lon(LowerLeft.Lon, MapDegree)

        DegreeMinY = DegreeMaxY - MapDegree
        DegreeMaxX = DegreeMinX + MapDegree

        MapFileName = Get_Tile_File(DegreeMaxY, DegreeMinX)

        'find out the size of the rectangle to be cut from the tile
        RectSrc.Height = ((DegreeMaxY - LowerLeft.Lat) * PixPerD)
        RectSrc.Width = ((DegreeMaxX - LowerLeft.Lon) * PixPerD)

        'find out where in the image the rectangle should be cut from
        RectSrc.Y = 0
        RectSrc.X = ((LowerLeft.Lon - DegreeMinX) * PixPerD)

        'find out the size of the rectangle to be placed on the display
        RectDes.Y = ThisImage.Height - imageSizeOffset - ((DegreeMaxY - LowerLeft.Lat) * vertperde) - 1
        RectDes.X = 0
        RectDes.Height = ((DegreeMaxY - LowerLeft.Lat) * vertperde)
        RectDes.Width = ((DegreeMaxX - LowerLeft.Lon) * horzperde)

        If MapFileName <> LastMap Then
            UseMap.Dispose()
            UseMap = System.Drawing.Image.FromFile(FSImaging.FilePath.Local(MapLocation & MapFileName))
            If DoItSlow Then Thread.Sleep(300)
            thisG = System.Drawing.Graphics.FromImage(ThisImage)
            thisG.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
            thisG.DrawImage(UseMap, RectDes, RectSrc.X, RectSrc.Y, RectSrc.Width, RectSrc.Height, GraphicsUnit.Pixel, thisImageAttributes)
            LastMap = MapFileName
        End If
        UseMap.Dispose()
        thisG.Dispose()

    End Sub
    ''' <summary>
    ''' Inverse of the projection in Draw_DataTagList. The click's offset from the centre of an
    ''' imagewidth x imageheight area, times Range/60 degrees over that size, is added to
    ''' RefLat/RefLon by LatLonAdd; u is positive below the centre and v to the right of it. At
    ''' Range 200 and width 612, x = 459 is 153 pixels right of centre, and 153 x 3.333 / 612 =
    ''' 0.833 degrees.
    ''' </summary>
    Function Get_Coords_From_Clickspot(ByVal x As Integer, ByVal y As Integer, ByVal imagewidth As Integer, ByVal imageheight As Integer) As AvMath.LLFuncs.LLCoords
        Dim sr As Single = Range
        Dim thiscoord As AvMath.LLFuncs.LLCoords
        Dim fscaley As Single = sr / 60 / imageheight
        Dim fscalex As Single = sr / 60 / imagewidth
        Dim u As Single = ((y - imageheight / 2) * fscaley)
        Dim v As Single = ((x - imagewidth / 2) * fscalex)
        thiscoord.latitude = RefLat
        thiscoord.longitude = RefLon
        Dim latlon As AvMath.LLFuncs.LLCoords
        latlon.latitude = u
        latlon.longitude = v
        Return AvMath.LLFuncs.LatLonAdd(thiscoord, latlon)
    End Function
End Class
