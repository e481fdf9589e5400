' Models straight segments in two forms with the same members: Line over integer Point ends and
' LineF over Single PointF ends. Each gives its length by Pythagoras and can test whether it
' crosses another segment of its kind. Intersect first rules out parallel pairs, then solves for
' where the two infinite lines meet, treating a vertical segment as the line x = constant. It
' accepts that point only if it lies inside both segments' bounding boxes, and only then writes it
' to the caller's PointF.
Imports System.Drawing.Drawing2D
Imports System.Runtime.CompilerServices

Public Class Line

#Region "Member Variables"
    Private mBegPt As Point
    Private mEndPt As Point
#End Region

#Region "Constructors"
    Public Sub New(ByVal BegPt As Point, ByVal EndPt As Point)
        Me.mBegPt = BegPt
        Me.mEndPt = EndPt
    End Sub

    Public Sub New(ByVal x1 As Int32, ByVal y1 As Int32, _
            ByVal x2 As Int32, ByVal y2 As Int32)
        Me.mBegPt = New Point(x1, y1)
        Me.mEndPt = New Point(x2, y2)
    End Sub

#End Region

#Region "Properties"
    Public Property BegPt() As Point
        Get
            Return Me.mBegPt
        End Get
        Set(ByVal Value As Point)
            Me.mBegPt = Value
        End Set
    End Property

    Public Property EndPt() As Point
        Get
            Return Me.mEndPt
        End Get
        Set(ByVal Value As Point)
            Me.mEndPt = Value
        End Set
    End Property

    ''' <summary>
    ''' Squares the X and Y differences with ^, which works in Double; a segment from (0,0) to (3,4)
    ''' has length 5.
    ''' </summary>
    Public ReadOnly Property Length() As Double
        Get
            Length = Math.Sqrt((mEndPt.X - mBegPt.X) ^ 2 _
                + (mEndPt.Y - mBegPt.Y) ^ 2)
        End Get
    End Property

    Public ReadOnly Property x1() As Int32
        Get
            Return Me.mBegPt.X
        End Get
    End Property

    Public ReadOnly Property x2() As Int32
        Get
            Return Me.mEndPt.X
        End Get
    End Property

    Public ReadOnly Property y1() As Int32
        Get
            Return Me.mBegPt.Y
        End Get
    End Property

    Public ReadOnly Property y2() As Int32
        Get
            Return Me.mEndPt.Y
        End Get
    End Property

#End Region

#Region "Functions"
    Public Function Intersect(ByVal Line As Line, ByRef IntPt As PointF) As Boolean
        Dim m1 As Single
        Dim m2 As Single

        'This line
        If Me.x1 = Me.x2 Then
            ' 0 is only a placeholder for a vertical segment. Every later use of m1 and m2 is
            ' guarded by an x1 = x2 test, so this placeholder never collides with a real
            ' horizontal slope of 0.
            m1 = 0
        Else
            ' The / operator divides in floating point even for Int32 operands, so a rise of 3
            ' over a run of 2 gives 1.5, not 1.
            m1 = CType((Me.y2 - Me.y1) / (Me.x2 - Me.x1), _
                System.Single)
        End If

        'Supplied Line
        If Line.x1 = Line.x2 Then
            m2 = 0
        Else
            m2 = CType((Line.y2 - Line.y1) / (Line.x2 - Line.x1), _
                System.Single)
        End If

        Dim x As Single
        Dim y As Single

        ' Collinear segments have equal slopes too, so even overlapping ones return False. A
        ' zero-length segment has x1 = x2 and is treated as vertical here.
        If (Me.x1 = Me.x2 AndAlso Line.x1 = Line.x2) OrElse _
                (Me.x1 <> Me.x2 AndAlso Line.x1 <> Line.x2 AndAlso m1 = m2) Then 'Do not calculate intersections of parallel lines.
            Return False
        End If
        ' Example: this line (2,0)-(2,5) and the other line (0,1)-(4,3) with m2 = 0.5 give x = 2
        ' and y = 0.5 * (2 - 0) + 1 = 2.
        If Me.x1 = Me.x2 Then 'This line is vertical.
            x = Me.x1
            y = CType(m2 * (x - CType(Line.x1, System.Single)) + Line.y1, _
                System.Single)
        ElseIf Line.x1 = Line.x2 Then 'Supplied line is vertical.
            x = Line.x1
            y = CType(m1 * (x - CType(Me.x1, System.Single)) + Me.y1, _
                System.Single)
        Else
            ' Solves m1(x - x1) + y1 = m2(x - Line.x1) + Line.y1 for x. For example, (0,0)-(4,4)
            ' with m1 = 1 against (0,4)-(4,0) with m2 = -1 gives x = (0 - 0 + 4 - 0) / 2 = 2, and
            ' then y = 2.
            x = (m1 * CType(Me.x1, System.Single) - Line.x1 * m2 + Line.y1 - _
                CType(Me.y1, System.Single)) / (m1 - m2)
            y = m1 * (x - CType(Me.x1, System.Single)) + CType(Me.y1, _
                System.Single)
        End If


        ' Once parallels are excluded the infinite lines always meet, so this box test is what
        ' limits the answer to the segments. With (0,0)-(1,1) and (0,4)-(4,0), the meeting point
        ' (2,2) lies past the first segment, so False is returned.
        If x >= Math.Min(Line.x1, Line.x2) AndAlso _
                x <= Math.Max(Line.x1, Line.x2) AndAlso _
                y >= Math.Min(Line.y1, Line.y2) AndAlso _
                y <= Math.Max(Line.y1, Line.y2) AndAlso _
                x >= Math.Min(Me.x1, Me.x2) AndAlso _
                x <= Math.Max(Me.x1, Me.x2) AndAlso _
                y >= Math.Min(Me.y1, Me.y2) AndAlso _
                y <= Math.Max(Me.y1, Me.y2) Then
            ' IntPt is only written on success, so after a False result the caller's point keeps
            ' whatever it held before.
            IntPt.X = x
            IntPt.Y = y
            Return True
        Else
            Return False
        End If

    End Function

#End Region

End Class

''' <summary>
''' Has the same members and Intersect steps as Line but uses Single coordinates, so slopes and ends
''' are not whole numbers and the vertical and equal-slope tests compare Single values exactly.
''' </summary>
Public Class LineF

#Region "Private Variables"
    Private mBegPt As PointF
    Private mEndPt As PointF
#End Region

#Region "Constructors"
    Public Sub New(ByVal BegPt As PointF, ByVal EndPt As PointF)
        Me.mBegPt = BegPt
        Me.mEndPt = EndPt
    End Sub

    Public Sub New(ByVal x1 As Single, ByVal y1 As Single, _
            ByVal x2 As Single, ByVal y2 As Single)
        Me.mBegPt = New PointF(x1, y1)
        Me.mEndPt = New PointF(x2, y2)
    End Sub

#End Region

#Region "Properties"
    Public Property BegPt() As PointF
        Get
            Return Me.mBegPt
        End Get
        Set(ByVal Value As PointF)
            Me.mBegPt = Value
        End Set
    End Property

    Public Property EndPt() As PointF
        Get
            Return Me.mEndPt
        End Get
        Set(ByVal Value As PointF)
            Me.mEndPt = Value
        End Set
    End Property

    Public ReadOnly Property Length() As Double
        Get
            Length = Math.Sqrt((mEndPt.X - mBegPt.X) ^ 2 _
                + (mEndPt.Y - mBegPt.Y) ^ 2)
        End Get
    End Property

    Public ReadOnly Property x1() As Single
        Get
            Return Me.mBegPt.X
        End Get
    End Property

    Public ReadOnly Property x2() As Single
        Get
            Return Me.mEndPt.X
        End Get
    End Property

    Public ReadOnly Property y1() As Single
        Get
            Return Me.mBegPt.Y
        End Get
    End Property

    Public ReadOnly Property y2() As Single
        Get
            Return Me.mEndPt.Y
        End Get
    End Property
#End Region

#Region "Functions"
    Public Function Intersect(ByVal Line As LineF, ByRef IntPt As PointF) As Boolean
        Dim m1 As Single
        Dim m2 As Single


        'This line
        If Me.x1 = Me.x2 Then
            m1 = 0
        Else
            m1 = CType((Me.y2 - Me.y1) / (Me.x2 - Me.x1), _
                System.Single)
        End If

        'Supplied Line
        If Line.x1 = Line.x2 Then
            m2 = 0
        Else
            m2 = CType((Line.y2 - Line.y1) / (Line.x2 - Line.x1), _
                System.Single)
        End If

        Dim x As Single
        Dim y As Single

        If (Me.x1 = Me.x2 AndAlso Line.x1 = Line.x2) OrElse _
                (Me.x1 <> Me.x2 AndAlso Line.x1 <> Line.x2 AndAlso m1 = m2) Then 'Do not calculate intersections of parallel lines.
            Return False
        End If

        If Me.x1 = Me.x2 Then 'This line is vertical.
            x = Me.x1
            y = CType(m2 * (x - CType(Line.x1, System.Single)) + Line.y1, _
                System.Single)
        ElseIf Line.x1 = Line.x2 Then 'Supplied line is vertical.
            x = Line.x1
            y = CType(m1 * (x - CType(Me.x1, System.Single)) + Me.y1, _
                System.Single)
        Else
            x = (m1 * CType(Me.x1, System.Single) - Line.x1 * m2 + Line.y1 - _
                CType(Me.y1, System.Single)) / (m1 - m2)
            y = m1 * (x - CType(Me.x1, System.Single)) + CType(Me.y1, _
                System.Single)
        End If


        If x >= Math.Min(Line.x1, Line.x2) AndAlso _
                x <= Math.Max(Line.x1, Line.x2) AndAlso _
                y >= Math.Min(Line.y1, Line.y2) AndAlso _
                y <= Math.Max(Line.y1, Line.y2) AndAlso _
                x >= Math.Min(Me.x1, Me.x2) AndAlso _
                x <= Math.Max(Me.x1, Me.x2) AndAlso _
                y >= Math.Min(Me.y1, Me.y2) AndAlso _
                y <= Math.Max(Me.y1, Me.y2) Then
            IntPt.X = x
            IntPt.Y = y
            Return True
        Else
            Return False
        End If

    End Function

#End Region

End Class
