' Resolves XlPageOrientation on an Excel subject to a Result typed ExcelXlPageOrientationType that
' holds no value. xlLandscapeResolver and xlPortraitResolver accept that type as their subject and
' produce the integers 2 and 1. A composition container finds the class through its
' IElementResolver export. InitializeMetadata then supplies the one action, which accepts a call
' and writes the typed Result onto the accessor.
Imports System
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class XlPageOrientationResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject ExcelType and result ExcelXlPageOrientationType, matching SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPageOrientationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As New Result()
            res.TypeId = ExcelXlPageOrientationType.Id
            accessor.result = res
            ' The result is stored before the accessor is marked resolved, so a reader that sees
            ' the flag also finds the Result in place.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlPageOrientation"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlPageOrientationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlpageorientation"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The image key is the lowercased element name, in line with the other type-level
            ' resolvers.
            Return "xlpageorientation"
        End Get
    End Property
End Class
