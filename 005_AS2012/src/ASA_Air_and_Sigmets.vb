' Resolves map positions for the boundary points of airmets and sigmets held in shared lists.
' Decode_Positions walks MetsList and takes each boundary's RefString. It may split off a
' distance-and-direction part at the first "0/". It looks the remaining reference up as a VOR,
' then an NDB, then an airport with "K" prepended, and shifts the found position by the split-off
' offset. The result is written back into the same boundary entry, so RefString values must be
' filled in before the call. PirepsList and sigmetLastupdatetime are shared storage that
' Decode_Positions does not touch.
Imports WorldData.Station
Imports ElbeVel.DrawingPrimitives3D
Imports ElbeVel.MeshPart3D
Imports ElbeVel.UnmanagedTexture3D
Imports PeldaTo.HiFi_Logging
Imports ZalnoBex
Imports User_FlightPlan
Imports AvMath


Public Class ASA_Air_and_Sigmets

    ''' <summary>
    ''' Both arrays stay Nothing until filled elsewhere; while MetsList is Nothing, Decode_Positions
    ''' does no work.
    ''' </summary>
    Public Shared MetsList() As MetsStruct = Nothing
    Public Shared PirepsList() As PirepStruct = Nothing

    ''' <summary>
    ''' CDate(Nothing) gives the default DateTime value, DateTime.MinValue, so this reads as unset
    ''' until assigned.
    ''' </summary>
    Public Shared sigmetLastupdatetime As DateTime = CDate(Nothing)


    Public Shared Sub Decode_Positions()
        If MetsList IsNot Nothing Then
            Dim I As Integer = 0
            For Each singleMet In MetsList
                If singleMet.Boundaries IsNot Nothing Then
                    Dim J As Integer = 0
                    For Each singleboundary In singleMet.Boundaries
                        Dim singleVOR As VORNDBStruct
                        Dim singleNDB As VORNDBStruct
                        Dim singleAirport As StationStruct
                        Dim ref1 As String = singleboundary.RefString
                        ' vorString stays Nothing when RefString has no "0/", and then no offset
                        ' is applied below.
                        Dim vorString As String = Nothing
                        ' InStr is 1-based: for "X10/Y" it returns 3, so firstpart is "X10" and
                        ' secondpart is "Y".
                        If InStr(singleboundary.RefString, "0/") > 0 Then
                            Dim firstpart As String = singleboundary.RefString.Substring(0, InStr(singleboundary.RefString, "0/"))
                            Dim secondpart As String = singleboundary.RefString.Substring(InStr(singleboundary.RefString, "0/") + 1)
                            ref1 = secondpart
                            vorString = firstpart
                        End If
                        ' The lookup falls through VOR, then NDB, then airport, and stops at the
                        ' first result whose identifier is not Nothing. If all three miss, newlat
                        ' and newlon keep the Lat and Lon of the failed VOR lookup.
                        singleVOR = VORLookup(ref1, False, 0, 0)
                        Dim newlat As Single = singleVOR.Lat
                        Dim newlon As Single = singleVOR.Lon
                        If singleVOR.Ident IsNot Nothing Then
                            newlat = singleVOR.Lat
                            newlon = singleVOR.Lon
                        Else
                            singleNDB = NDBLookup(ref1, False, 0, 0)
                            If singleNDB.Ident IsNot Nothing Then
                                newlat = singleNDB.Lat
                                newlon = singleNDB.Lon
                            Else
                                ' Only the airport lookup prefixes "K" to the reference; the VOR
                                ' and NDB lookups use ref1 as is.
                                singleAirport = AirportLookup("K" + ref1)
                                If singleAirport.ICAOID IsNot Nothing Then
                                    newlat = singleAirport.Latitude
                                    newlon = singleAirport.Longitude
                                End If
                            End If
                        End If
                        If vorString IsNot Nothing Then
                            Dim deltalat As Single = 0
                            Dim deltalon As Single = 0
                            Dim deltastring As String = Nothing
                            ' Non-numeric characters are peeled off the end of vorString and
                            ' prepended to deltastring, so they keep their order. Val then reads
                            ' what remains as the distance.
                            While Not IsNumeric(vorString.Substring(vorString.Length - 1))
                                deltastring = vorString.Substring(vorString.Length - 1) + deltastring
                                vorString = vorString.Substring(0, vorString.Length - 1)
                            End While

                            Dim deltavalue As Integer = Val(vorString)
                            ' Each of the 16 compass names maps to a latitude weight and a
                            ' longitude weight whose absolute values add up to 1. Northward raises
                            ' latitude; eastward lowers longitude and westward raises it. An empty
                            ' or unmatched deltastring leaves both weights at 0, so no shift is
                            ' made.
                            Select Case Trim(deltastring)
                                Case "N"
                                    deltalat = 1
                                    deltalon = 0
                                Case "NNE"
                                    deltalat = 0.75
                                    deltalon = -0.25
                                Case "NE"
                                    deltalat = 0.5
                                    deltalon = -0.5
                                Case "ENE"
                                    deltalat = 0.25
                                    deltalon = -0.75
                                Case "E"
                                    deltalat = 0
                                    deltalon = -1
                                Case "ESE"
                                    deltalat = -0.25
                                    deltalon = -0.75
                                Case "SE"
                                    deltalat = -0.5
                                    deltalon = -0.5
                                Case "SSE"
                                    deltalat = -0.75
                                    deltalon = -0.25
                                Case "S"
                                    deltalat = -1
                                    deltalon = 0
                                Case "SSW"
                                    deltalat = -0.75
                                    deltalon = 0.25
                                Case "SW"
                                    deltalat = -0.5
                                    deltalon = 0.5
                                Case "WSW"
                                    deltalat = -0.25
                                    deltalon = 0.75
                                Case "W"
                                    deltalat = 0
                                    deltalon = 1
                                Case "WNW"
                                    deltalat = 0.25
                                    deltalon = 0.75
                                Case "NW"
                                    deltalat = 0.5
                                    deltalon = 0.5
                                Case "NNW"
                                    deltalat = 0.75
                                    deltalon = 0.25
                            End Select
                            ' Each weight is divided by 60 and scaled by the distance. For
                            ' example, "NE" with distance 30 adds 0.5 / 60 * 30 = 0.25 to latitude
                            ' and -0.25 to longitude.
                            deltalat = (deltalat / 60) * deltavalue
                            deltalon = (deltalon / 60) * deltavalue
                            newlat = newlat + deltalat
                            newlon = newlon + deltalon
                        End If
                        MetsList(I).Boundaries(J).Latitude = newlat
                        MetsList(I).Boundaries(J).Longitude = newlon
                        J = J + 1
                    Next
                End If
                I = I + 1
            Next
        End If
    End Sub

    Public Structure PirepStruct

        Public Latitude As Single
        Public Longitude As Single
        Public LocationText As String
        Public AicraftType As String
        Public PirepString As String
        Public UpdateDate As DateTime

    End Structure

    ''' <summary>
    ''' One airmet or sigmet; IsAirmet tells the two kinds apart within the shared MetsList.
    ''' </summary>
    Public Structure MetsStruct

        Public IssuedTime As DateTime
        Public ValidUntilTime As DateTime
        Public IsAirmet As Boolean
        Public MetName As String
        Public MetText As String
        Public Boundaries() As BoundariesStruct

    End Structure

    ''' <summary>
    ''' RefString is the input Decode_Positions parses; Latitude and Longitude are its output and
    ''' are overwritten on every call.
    ''' </summary>
    Public Structure BoundariesStruct

        Public Latitude As Single
        Public Longitude As Single
        Public RefString As String

    End Structure

End Class
