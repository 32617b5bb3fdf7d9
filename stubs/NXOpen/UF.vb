' Stand-in for the CAD system's NXOpen.UF API: only the members that pos2csv calls.
Namespace NXOpen.UF

    Public Class UFConstants
        Public Const UF_UI_FROM_CUSTOM As Integer = 1
        Public Const UF_CSYS_ROOT_COORDS As Integer = 1
        Public Const UF_CSYS_ROOT_WCS_COORDS As Integer = 2
        Public Const UF_point_type As Integer = 2
    End Class

    Public Class UFSession
        Private Shared ReadOnly theUFSession As New UFSession
        Public ReadOnly Property Ui As New UFUi
        Public ReadOnly Property Csys As New UFCsys
        Public ReadOnly Property Abort As New UFAbort
        Public ReadOnly Property So As New UFSo
        Public ReadOnly Property Modl As New UFModl

        Public Shared Function GetUFSession() As UFSession
            Return theUFSession
        End Function
    End Class

    Public Class UFUi
        Public Enum PointBaseMethod
            PointInferred
        End Enum

        ' responses of the point dialog
        Private Const PointCancel As Integer = 1
        Private Const PointOk As Integer = 2

        ' a stand-in session has no UI access to lock
        Public Sub LockUgAccess(from As Integer)
        End Sub

        Public Sub UnlockUgAccess(from As Integer)
        End Sub

        ''' <summary>The point dialog: asks for "X Y Z" in the current culture until three numbers or
        ''' nothing are given.</summary>
        Public Sub PointConstruct(cue As String, ByRef base_method As PointBaseMethod, ByRef point_tag As Tag,
                                  base_pt() As Double, ByRef response As Integer)
            Do
                Dim words = Interaction.InputBox(cue & vbCrLf & "Enter X Y Z", "Point").Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                If words.Length = 0 Then
                    response = PointCancel
                    Return
                End If
                Dim xyz(2) As Double
                If words.Length = 3 AndAlso Double.TryParse(words(0), xyz(0)) AndAlso
                   Double.TryParse(words(1), xyz(1)) AndAlso Double.TryParse(words(2), xyz(2)) Then
                    xyz.CopyTo(base_pt, 0)
                    response = PointOk
                    Return
                End If
            Loop
        End Sub
    End Class

    Public Class UFCsys
        ''' <summary>Maps a point between absolute coordinates and the work part's WCS;
        ''' input_point and output_point may be the same array.</summary>
        Public Sub MapPoint(input_csys As Integer, input_point() As Double, output_csys As Integer, output_point() As Double)
            Dim part = Session.GetSession.Parts.Work
            Dim o = part.Origin, x = part.XAxis, y = part.YAxis
            Dim z() As Double = {x(1) * y(2) - x(2) * y(1), x(2) * y(0) - x(0) * y(2), x(0) * y(1) - x(1) * y(0)}
            Dim p = CType(input_point.Clone(), Double())
            For i = 0 To 2
                If input_csys = output_csys Then
                    output_point(i) = p(i)
                ElseIf output_csys = UFConstants.UF_CSYS_ROOT_WCS_COORDS Then
                    Dim axis = {x, y, z}(i)
                    output_point(i) = (p(0) - o(0)) * axis(0) + (p(1) - o(1)) * axis(1) + (p(2) - o(2)) * axis(2)
                Else
                    output_point(i) = o(i) + p(0) * x(i) + p(1) * y(i) + p(2) * z(i)
                End If
            Next
        End Sub
    End Class

    Public Class UFAbort
        ' a stand-in session has no abort switch
        Public Sub DisableAbort()
        End Sub

        Public Sub EnableAbort()
        End Sub
    End Class

    Public Class UFSo
        ' a smart object is a point that a feature owns
        Public Sub IsSo(object_tag As Tag, ByRef is_so As Boolean)
            Dim p = TryCast(NXObject.ByTag(object_tag), Point)
            is_so = p IsNot Nothing AndAlso p.Feature IsNot Nothing
        End Sub
    End Class

    Public Class UFModl
        Public Sub AskObjectFeat(object_tag As Tag, ByRef feature_tag As Tag)
            feature_tag = DirectCast(NXObject.ByTag(object_tag), Point).Feature.Tag
        End Sub

        Public Sub AskFeatName(feature_tag As Tag, ByRef name As String)
            name = NXObject.ByTag(feature_tag).Name
        End Sub
    End Class

End Namespace
