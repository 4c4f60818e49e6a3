' Finds the outlines of dark shapes in a bitmap and describes each outline as a string of
' direction letters. SetImageBorderMatrix must run after Picture is set, and it marks every
' interior dark pixel that touches a differently valued pixel. SearchComponents then scans those
' marks row by row and traces each outline clockwise, clearing pixels as it walks. It cuts the
' ordered outline points into straight runs in eight directions and joins their letters into a
' chain code. Each resulting Component also gets its extreme points, and components lying strictly
' inside another's box are linked to it as children.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Drawing

Namespace Recognizer
Public Class ChainCodeFinder
    ''' <summary>
    ''' Marked outline pixels, indexed (x, y). Tracing clears pixels as it takes them, so
    ''' SearchComponents uses up the matrix.
    ''' </summary>
    Private mbMatrix As Boolean(,)
    Private maComponents As List(Of Component)
    ''' <summary>
    ''' These hold the last valid pixel index on each axis, not the size: the Picture setter stores
    ''' Width - 1 and Height - 1.
    ''' </summary>
    Private miWidth As Integer
    Private miHeight As Integer
    Private moPicture As Bitmap
    ''' <summary>
    ''' Tolerance in pixels that every Check function uses to allow sideways drift within a run.
    ''' </summary>
    Private t As Integer
    ''' <summary>
    ''' Direction of the last step taken while tracing, and the pixel that step reached. Both carry
    ''' over between GetNewPoint calls, so a trace continues from where the last step left off.
    ''' </summary>
    Private miDirection As Integer
    Private moLastPoint As Point

    ''' <summary>
    ''' The steps to the eight neighbours, clockwise from up: up, up-right, right, down-right,
    ''' down, down-left, left, up-left.
    ''' </summary>
    Private Shared ReadOnly maSteps() As Size = {New Size(0, -1), New Size(1, -1), New Size(1, 0), New Size(1, 1), New Size(0, 1), New Size(-1, 1), New Size(-1, 0), New Size(-1, -1)}

    Public ReadOnly Property Components As List(Of Component)
        Get
            Return maComponents
        End Get
    End Property

    Public WriteOnly Property Picture As Bitmap
        Set(value As Bitmap)
            moPicture = value
            miWidth = moPicture.Width - 1
            miHeight = moPicture.Height - 1
        End Set
    End Property

    Public WriteOnly Property Tolerance As Integer
        Set(value As Integer)
            t = value
        End Set
    End Property

    ''' <summary>
    ''' Minimum number of points for a run to count as a primitive. It is also the gap length above
    ''' which an unmatched stretch is written as R.
    ''' </summary>
    Public Property MinLength As Integer
    ''' <summary>
    ''' When set, a gap between primitives that is too short for R is written as X instead of being
    ''' dropped.
    ''' </summary>
    Public Property Substitute As Boolean

    ''' <summary>
    ''' Test shared by the Check functions: oW is the first point of a run, oN is a later point, and
    ''' iR is how many points oN lies after oW.
    ''' </summary>
    Private Delegate Function Condition(ByVal oW As Point, ByVal [oN] As Point, ByVal iR As Integer) As Boolean

    Public Sub SearchComponents()
        Dim oPoints As List(Of Point)
        Dim oStartPoint As Point
        Dim sChainCode As String
        Dim oBorders() As Point

        maComponents = New List(Of Component)
        ' The outer row and column are skipped because SetImageBorderMatrix never marks them.
        ' Tracing therefore stays inside, and GetNewPoint can read every neighbour without leaving
        ' the array.
        For j = 1 To miHeight - 1
            For i = 1 To miWidth - 1
                If mbMatrix(i, j) = True Then
                    oStartPoint = New Point(i, j)
                    oPoints = GetComponentPoints(oStartPoint)
                    ' A dead end clears the start pixel so the scan does not retry it. Pixels
                    ' already cleared along the failed walk stay cleared.
                    If IsNothing(oPoints) = True Then
                        mbMatrix(oStartPoint.X, oStartPoint.Y) = False
                    Else
                        sChainCode = GetChainCode(oPoints)
                        oBorders = GetBorders(oPoints)
                        maComponents.Add(New Component() With {.ChainCode = sChainCode, .Borders = oBorders})
                    End If
                End If
            Next
        Next

        ' Parent links need the borders of every component, so they are set only after the whole
        ' scan.
        ProcessChilds()
    End Sub

    Private Function GetChainCode(ByVal oPoints As List(Of Point)) As String
        Dim oPrimitives As New List(Of Primitive)
        Dim sChainCode As String
        Dim iEnd As Integer

        ' Each check scans the whole outline on its own, so primitives of different directions may
        ' overlap. Letters A to H name the directions clockwise from up, in the same order as
        ' maSteps.
        CheckPrimitive(oPoints, AddressOf CheckA, Codes.A.ToString, oPrimitives)
        CheckPrimitive(oPoints, AddressOf CheckE, Codes.E.ToString, oPrimitives)
        CheckPrimitive(oPoints, AddressOf CheckB, Codes.B.ToString, oPrimitives)
        CheckPrimitive(oPoints, AddressOf CheckF, Codes.F.ToString, oPrimitives)

        CheckPrimitive(oPoints, AddressOf CheckC, Codes.C.ToString, oPrimitives)
        CheckPrimitive(oPoints, AddressOf CheckG, Codes.G.ToString, oPrimitives)
        CheckPrimitive(oPoints, AddressOf CheckD, Codes.D.ToString, oPrimitives)
        CheckPrimitive(oPoints, AddressOf CheckH, Codes.H.ToString, oPrimitives)

        ' Sorting by start index puts the primitives in outline order. On equal starts, the stable
        ' sort keeps the check order above.
        oPrimitives = oPrimitives.OrderBy(Function(x) x.Start).ToList

        sChainCode = ""

        If oPrimitives.Count > 0 Then
            iEnd = 0
            For Each oPrimitive In oPrimitives
                ' Gaps are measured from the previous primitive's end, which is 0 before the first
                ' one. With MinLength 3, primitives A at 0..5 and C at 9..14 give a gap of 9 - 5 =
                ' 4 > 3, so the result is ARC. A gap of 2 would give AC, or AXC with Substitute.
                If oPrimitive.Start > iEnd Then
                    If oPrimitive.Start - iEnd > MinLength Then
                        sChainCode &= Codes.R.ToString
                    ElseIf Substitute Then
                        sChainCode &= Codes.X.ToString
                    End If
                End If
                sChainCode &= oPrimitive.Code
                iEnd = oPrimitive.End
            Next

            ' The outline is closed, so a run passing through the start point can be found as both
            ' the first and the last primitive. The repeated last letter is dropped.
            If sChainCode.Length > 1 Then
                If Left(sChainCode, 1) = Right(sChainCode, 1) Then
                    sChainCode = Left(sChainCode, sChainCode.Length - 1)
                End If
            End If
        Else
            ' An outline with no run long enough is described as a single R.
            sChainCode &= Codes.R.ToString
        End If

        Return sChainCode
    End Function

    ''' <summary>
    ''' Up: later points stay within t columns of the start and lie above it.
    ''' </summary>
    Private Function CheckA(ByVal oW As Point, ByVal [oN] As Point, ByVal iR As Integer) As Boolean
        Return [oN].X >= oW.X - t And [oN].X <= oW.X + t And [oN].Y < oW.Y
    End Function

    ''' <summary>
    ''' Down: later points stay within t columns of the start and lie below it.
    ''' </summary>
    Private Function CheckE(ByVal oW As Point, ByVal [oN] As Point, ByVal iR As Integer) As Boolean
        Return [oN].X >= oW.X - t And [oN].X <= oW.X + t And [oN].Y > oW.Y
    End Function

    ''' <summary>
    ''' Up-right diagonal: the iR-th point after oW must lie within t of (oW.X + iR, oW.Y - iR), so
    ''' a 45-degree line keeps matching as iR grows.
    ''' </summary>
    Private Function CheckB(ByVal oW As Point, ByVal [oN] As Point, ByVal iR As Integer) As Boolean
        Return [oN].X >= oW.X + iR - t And [oN].X <= oW.X + iR + t And [oN].Y >= oW.Y - iR - t And [oN].Y <= oW.Y - iR + t
    End Function

    ''' <summary>
    ''' Down-left diagonal, matched around (oW.X - iR, oW.Y + iR).
    ''' </summary>
    Private Function CheckF(ByVal oW As Point, ByVal [oN] As Point, ByVal iR As Integer) As Boolean
        Return [oN].X >= oW.X - iR - t And [oN].X <= oW.X - iR + t And [oN].Y >= oW.Y + iR - t And [oN].Y <= oW.Y + iR + t
    End Function

    ''' <summary>
    ''' Right: later points stay within t rows of the start and lie to its right.
    ''' </summary>
    Private Function CheckC(ByVal oW As Point, ByVal [oN] As Point, ByVal iR As Integer) As Boolean
        Return [oN].Y >= oW.Y - t And [oN].Y <= oW.Y + t And [oN].X > oW.X
    End Function

    ''' <summary>
    ''' Left: later points stay within t rows of the start and lie to its left.
    ''' </summary>
    Private Function CheckG(ByVal oW As Point, ByVal [oN] As Point, ByVal iR As Integer) As Boolean
        Return [oN].Y >= oW.Y - t And [oN].Y <= oW.Y + t And [oN].X < oW.X
    End Function

    ''' <summary>
    ''' Down-right diagonal, matched around (oW.X + iR, oW.Y + iR).
    ''' </summary>
    Private Function CheckD(ByVal oW As Point, ByVal [oN] As Point, ByVal iR As Integer) As Boolean
        Return [oN].X >= oW.X + iR - t And [oN].X <= oW.X + iR + t And [oN].Y >= oW.Y + iR - t And [oN].Y <= oW.Y + iR + t
    End Function

    ''' <summary>
    ''' Up-left diagonal, matched around (oW.X - iR, oW.Y - iR).
    ''' </summary>
    Private Function CheckH(ByVal oW As Point, ByVal [oN] As Point, ByVal iR As Integer) As Boolean
        Return [oN].X >= oW.X - iR - t And [oN].X <= oW.X - iR + t And [oN].Y >= oW.Y - iR - t And [oN].Y <= oW.Y - iR + t
    End Function

    Private Class Primitive
        Public Code As Char
        Public Start As Integer
        Public [End] As Integer

        Public Sub New(ByVal cCode As Char, ByVal iStart As Integer, ByVal iEnd As Integer)
            Code = cCode
            Start = iStart
            [End] = iEnd
        End Sub
    End Class

    ''' <summary>
    ''' Slides a window start iSW along the outline and extends the run while each following point
    ''' passes fCondition. Example with MinLength 3, t 1, CheckA and points
    ''' (5,10),(5,9),(6,8),(5,7),(7,6): the next three points stay in columns 4 to 6 above (5,10),
    ''' (7,6) fails, so iEnd is 3 and A covers 0..3.
    ''' </summary>
    Private Sub CheckPrimitive(ByVal oPoints As List(Of Point), ByVal fCondition As Condition, ByVal cCode As Char, ByVal oPrimitives As List(Of Primitive))
        Dim iSW As Integer
        Dim oW As Point
        Dim [oN] As Point
        Dim iR As Integer
        Dim iEnd As Integer

        ' The last MinLength points cannot start a window.
        For iSW = 0 To oPoints.Count - 1 - MinLength
            iR = 1
            oW = oPoints.Item(iSW)
            For [iN] = iSW + 1 To oPoints.Count - 1
                ' iEnd is the last index unless a point fails, so a run that reaches the end of
                ' the outline ends there.
                iEnd = oPoints.Count - 1
                [oN] = oPoints.Item([iN])
                If fCondition(oW, [oN], iR) = False Then
                    iEnd = [iN] - 1
                    Exit For
                End If
                iR += 1
            Next
            If iEnd - iSW + 1 >= MinLength Then
                oPrimitives.Add(New Primitive(cCode, iSW, iEnd))
                ' The points of a found run are not reused by this check. The next window starts
                ' after iEnd, and the For step adds one more.
                iSW = iEnd + 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Applies the single-step rotation iRotations times. Zero or a negative count returns the code
    ''' unchanged.
    ''' </summary>
    Public Shared Function RotateChainCode(ByVal sChainCode As String, ByVal iRotations As Integer) As String
        For i = 1 To iRotations
            sChainCode = RotateChainCode(sChainCode)
        Next

        Return sChainCode
    End Function

    ''' <summary>
    ''' Turns a chain code by 45 degrees clockwise: each direction letter becomes the next one, H
    ''' wraps to A, and R and X stay as they are. For example, ACH becomes BDA.
    ''' </summary>
    Public Shared Function RotateChainCode(ByVal sChainCode As String) As String
        Dim sRotatedChainCode As String
        Dim cCode As Char
        Dim iSkok As Integer
        Dim cChars() As Char

        sRotatedChainCode = ""

        If sChainCode.Length < 1 Then
            RotateChainCode = sChainCode
            Exit Function
        End If

        cChars = sChainCode.ToCharArray

        For Each cCode In cChars
            iSkok = 0

            ' Character codes are compared directly with Codes values, so those values must equal
            ' the letters' character codes.
            Select Case Asc(cCode)
                Case Codes.R, Codes.X
                    iSkok = 1
            End Select

            If iSkok <> 0 Then
                sRotatedChainCode &= cCode
            Else
                If Asc(cCode) = Codes.H Then
                    sRotatedChainCode &= "A"
                Else
                    sRotatedChainCode &= Chr(Asc(cCode) + 1)
                End If
            End If
        Next

        Return sRotatedChainCode
    End Function

    ''' <summary>
    ''' Returns one outline point per side: index 0 is lowest (largest Y), 1 is rightmost, 2 is
    ''' highest and 3 is leftmost. On ties, Find returns the first match in outline order.
    ''' </summary>
    Private Function GetBorders(ByVal oComponentPoints As List(Of Point)) As Point()
        Dim oBorders(3) As Point

        oBorders(0) = oComponentPoints.Find(Function(x) x.Y = oComponentPoints.Max(Function(y) y.Y))
        oBorders(1) = oComponentPoints.Find(Function(x) x.X = oComponentPoints.Max(Function(y) y.X))
        oBorders(2) = oComponentPoints.Find(Function(x) x.Y = oComponentPoints.Min(Function(y) y.Y))
        oBorders(3) = oComponentPoints.Find(Function(x) x.X = oComponentPoints.Min(Function(y) y.X))

        Return oBorders
    End Function

    Private Sub ProcessChilds()
        ' A component can be a child of several nested parents, since every enclosing box
        ' qualifies.
        For Each oComponent In maComponents
            oComponent.Childs = FindChilds(oComponent)
        Next

        SetMain()
    End Sub

    Private Sub SetMain()
        Dim oChilds As New List(Of Component)

        For Each oComponent In maComponents
            oChilds.AddRange(oComponent.Childs)
        Next

        For Each oComponent In maComponents
            ' Main is set for components that lie inside no other component's box.
            oComponent.Main = Not oChilds.Contains(oComponent)
        Next
    End Sub

    Private Function FindChilds(ByVal oComponent As Component) As List(Of Component)
        ' A child must be strictly inside on all four sides. So a component is never its own
        ' child, and boxes that touch or cross do not nest.
        Return maComponents.Where(Function(x) x.Borders(0).Y < oComponent.Borders(0).Y And x.Borders(1).X < oComponent.Borders(1).X And x.Borders(2).Y > oComponent.Borders(2).Y And x.Borders(3).X > oComponent.Borders(3).X).ToList
    End Function

    ''' <summary>
    ''' Returns the outline from the first pixel after oStart round to oStart itself, which is the
    ''' last item. Returns Nothing when the walk reaches a pixel with no marked neighbour.
    ''' </summary>
    Private Function GetComponentPoints(ByVal oStart As Point) As List(Of Point)
        Dim oPoint As Point
        Dim oPoints As New List(Of Point)

        oPoint = oStart

        Do
            If GetNewPoint(oPoint) = True Then Return Nothing
            oPoints.Add(oPoint)
        Loop Until oStart = oPoint

        Return oPoints
    End Function

    ''' <summary>
    ''' Steps to the next marked pixel clockwise round the outline: starting left of the last step
    ''' (one turn back after a straight step, two after a diagonal one), the neighbours are tried
    ''' clockwise and the first marked one is taken and cleared. The start pixel stays marked, so
    ''' the outline closes on it. A new outline starts at its top-left pixel, as if entered heading
    ''' right. Returns True when no neighbour is marked.
    ''' </summary>
    Private Function GetNewPoint(ByRef oPoint As Point) As Boolean
        Dim iFirst As Integer
        Dim iDirection As Integer
        Dim oNext As Point

        ' Any point but the last one reached is the start of a new outline.
        If oPoint <> moLastPoint Then
            miDirection = 2
        End If

        ' Example: after a step right (2), the search starts at 9 Mod 8 = 1, which is up-right.
        ' After a step up-right (1), it starts at 7, which is up-left.
        iFirst = miDirection + If(miDirection Mod 2 = 0, 7, 6)
        For i = 0 To 7
            iDirection = (iFirst + i) Mod 8
            oNext = oPoint + maSteps(iDirection)
            ' Clearing the taken pixel keeps the walk from going back. It also stops
            ' SearchComponents from starting a second trace on the same outline.
            If mbMatrix(oNext.X, oNext.Y) = True Then
                mbMatrix(oNext.X, oNext.Y) = False
                miDirection = iDirection
                moLastPoint = oNext
                oPoint = oNext
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Needs Picture to be set first. Marks an interior pixel when its first byte is 0 and differs
    ''' from the first byte of any of its four direct neighbours, so only the edge of a dark area is
    ''' marked, not its inside. In 24bpp GDI+ data, the first byte of a pixel is blue.
    ''' </summary>
    Public Sub SetImageBorderMatrix()
        Dim iStride As Integer
        Dim bBytes() As Byte
        Dim iStart As Integer
        Dim iWest As Integer
        Dim iNorth As Integer
        Dim iSouth As Integer
        Dim iEast As Integer

        ' The bounds are last indices, so the matrix covers every pixel.
        ReDim mbMatrix(miWidth, miHeight)

        bBytes = GetImageByteArray(iStride)
        For j = 1 To miHeight - 1
            For i = 1 To miWidth - 1
                ' Offsets into the padded buffer are row times stride plus 3 bytes per pixel.
                iStart = j * iStride + i * 3
                iNorth = (j - 1) * iStride + i * 3
                iEast = j * iStride + (i * 3 + 3)
                iSouth = (j + 1) * iStride + i * 3
                iWest = j * iStride + (i * 3 - 3)
                If bBytes(iStart) = 0 Then
                    mbMatrix(i, j) = bBytes(iStart) <> bBytes(iNorth) Or bBytes(iStart) <> bBytes(iWest) Or bBytes(iStart) <> bBytes(iSouth) Or bBytes(iStart) <> bBytes(iEast)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Copies the pixels as 24bpp whatever the source format, and returns the row length in bytes
    ''' through iStride. The stride includes row padding, so offsets must use it rather than 3 *
    ''' width.
    ''' </summary>
    Private Function GetImageByteArray(ByRef iStride As Integer) As Byte()
        Dim iBytes As Integer
        Dim oRectangle As New Rectangle(0, 0, moPicture.Width, moPicture.Height)
        Dim oData As BitmapData = moPicture.LockBits(oRectangle, ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb)
        Dim byBytes() As Byte

        iStride = Math.Abs(oData.Stride)
        iBytes = iStride * oData.Height
        ReDim byBytes(iBytes - 1)
        Marshal.Copy(oData.Scan0, byBytes, 0, iBytes)

        ' The bitmap is unlocked right after the copy, and the returned array is used from then
        ' on.
        moPicture.UnlockBits(oData)

        Return byBytes
    End Function

    ''' <summary>
    ''' Writes the matrix as text for inspection. A header row gives column indexes mod 10, then
    ''' each row starts with its index mod 10 and shows X for marked pixels.
    ''' </summary>
    Public Sub SaveImageMatrix(ByVal sFile As String)
        Dim oFC As FileStream
        Dim oSW As StreamWriter

        oFC = New FileStream(sFile, FileMode.Create, FileAccess.Write)
        oSW = New StreamWriter(oFC)

        oSW.Write(" ")
        For i = 0 To miWidth
            oSW.Write(i Mod 10)
        Next

        For j = 0 To miHeight
            oSW.WriteLine()
            oSW.Write(j Mod 10)
            For i = 0 To miWidth
                oSW.Write(IIf(mbMatrix(i, j) = True, "X", " "))
            Next
        Next

        oSW.Flush()
        oSW.Close()
        oFC.Close()
    End Sub

End Class
End Namespace
