' Stand-in for the CAD system's NXOpen API: only the members that pos2csv calls. The work part
' is read from a plain text part file (see stubs/sample_part.txt) instead of a CAD session.
Imports System.Globalization
Imports System.IO

Namespace NXOpen

    Public Enum Tag
        Null
    End Enum

    Public Structure Point3d
        Public X, Y, Z As Double
    End Structure

    Public Class NXObject
        ' every object and feature of the session, found by its Tag
        Friend Shared ReadOnly ByTag As New Dictionary(Of Tag, NXObject)
        Public ReadOnly Property Tag As Tag
        Public ReadOnly Property Name As String

        Friend Sub New(name As String)
            Me.Name = name
            Tag = CType(ByTag.Count + 1, Tag)
            ByTag.Add(Tag, Me)
        End Sub
    End Class

    Public Class Point
        Inherits NXObject
        Public ReadOnly Property Coordinates As Point3d
        ' the feature that owns a smart point, else Nothing
        Friend ReadOnly Feature As NXObject

        Friend Sub New(name As String, coordinates As Point3d, feature As NXObject)
            MyBase.New(name)
            Me.Coordinates = coordinates
            Me.Feature = feature
        End Sub
    End Class

    Public Class Part
        Friend ReadOnly Points As New List(Of Point)
        ' the WCS: origin, X axis and Y axis in absolute coordinates
        Friend Origin() As Double = {0, 0, 0}
        Friend XAxis() As Double = {1, 0, 0}
        Friend YAxis() As Double = {0, 1, 0}

        ''' <summary>Reads a part file: "wcs OX OY OZ XX XY XZ YX YY YZ" and
        ''' "point NAME X Y Z [FEATURE]" lines, NAME - for an unnamed point, # starting a comment.</summary>
        Public Shared Function Open(file As String) As Part
            Dim part As New Part
            For Each line In System.IO.File.ReadAllLines(file)
                Dim words = line.Split("#"c)(0).Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                If words.Length = 0 Then Continue For
                Select Case words(0)
                    Case "wcs"
                        part.Origin = Numbers(words, 1)
                        part.XAxis = Numbers(words, 4)
                        part.YAxis = Numbers(words, 7)
                    Case "point"
                        Dim xyz = Numbers(words, 2)
                        Dim feature = If(words.Length > 5, New NXObject(words(5)), Nothing)
                        part.Points.Add(New Point(If(words(1) = "-", "", words(1)),
                                                  New Point3d With {.X = xyz(0), .Y = xyz(1), .Z = xyz(2)}, feature))
                    Case Else
                        Throw New InvalidDataException(file & ": unknown object " & words(0))
                End Select
            Next
            Return part
        End Function

        Private Shared Function Numbers(words() As String, first As Integer) As Double()
            Return words.Skip(first).Take(3).Select(Function(w) Double.Parse(w, CultureInfo.InvariantCulture)).ToArray()
        End Function
    End Class

    Public Class PartCollection
        ' the work part, Nothing when no part is open
        Public Property Work As Part
    End Class

    Public Class ListingWindow
    End Class

    Public Class Session
        Public Enum LibraryUnloadOption
            Immediately = 1
        End Enum

        Private Shared ReadOnly theSession As New Session
        Public ReadOnly Property ListingWindow As New ListingWindow
        Public ReadOnly Property Parts As New PartCollection

        Public Shared Function GetSession() As Session
            Return theSession
        End Function
    End Class

    Public Class UI
        Private Shared ReadOnly theUI As New UI
        Public ReadOnly Property SelectionManager As New Selection

        Public Shared Function GetUI() As UI
            Return theUI
        End Function
    End Class

    Public Class Selection
        Public Structure MaskTriple
            Public Type, Subtype, SolidBodySubtype As Integer
        End Structure

        Public Enum SelectionScope
            UseDefault
        End Enum

        Public Enum SelectionAction
            ClearAndEnableSpecific
        End Enum

        Public Enum Response
            Cancel = 2
            Ok = 3
        End Enum

        ''' <summary>Offers the work part's objects that match a mask triple, numbered, and returns
        ''' those whose numbers the user types.</summary>
        Public Function SelectObjects(prompt As String, title As String, scope As SelectionScope, action As SelectionAction,
                                      include_features As Boolean, keep_highlighting As Boolean,
                                      mask_triples() As MaskTriple, ByRef objects() As NXObject) As Response
            Dim offered As New List(Of NXObject)
            Dim text = prompt
            If mask_triples.Any(Function(m) m.Type = UF.UFConstants.UF_point_type) Then
                For Each p In Session.GetSession.Parts.Work.Points
                    offered.Add(p)
                    text &= vbCrLf & String.Format("{0}  {1}  ({2}, {3}, {4})", offered.Count, p.Name,
                                                   p.Coordinates.X, p.Coordinates.Y, p.Coordinates.Z)
                Next
            End If
            Do
                Dim answer = Interaction.InputBox(text, title).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                If answer.Length = 0 Then Return Response.Cancel
                Dim numbers As New List(Of Integer)
                For Each word In answer
                    Dim n As Integer
                    If Not Integer.TryParse(word, n) OrElse n < 1 OrElse n > offered.Count Then Exit For
                    numbers.Add(n)
                Next
                If numbers.Count = answer.Length Then
                    objects = numbers.Select(Function(n) offered(n - 1)).ToArray()
                    Return Response.Ok
                End If
            Loop
        End Function
    End Class

End Namespace
