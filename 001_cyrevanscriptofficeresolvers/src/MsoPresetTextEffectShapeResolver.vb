' Provides the script element MsoPresetTextEffectShape, which resolves against an office subject
' and gives a typed result that holds no value. InitializeMetadata registers one zero-argument
' action. When that action is chosen, Execute builds the result and records it on the accessor.
' Its result type is the subject type that the four shape constant resolvers declare, so those
' constants are reached through this element.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export lets a composition container discover this class as an IElementResolver without
''' it being named anywhere else.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class MsoPresetTextEffectShapeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' This action is marked Undefined, whereas the constant resolvers in this set mark theirs
        ' Constant.
        _actions.Add(New action_noparam(ResolverActionAttributes.Undefined))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return ("MsoPresetTextEffectShape")
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return (OfficeMsoPresetTextEffectShapeType.Id)
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return (OfficeType.Id)
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return ("office.msopresettexteffectshape")
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return (Id)
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return ("msopresettexteffectshape")
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' These subject and result ids repeat the outer SubjectTypeIds and ResultTypeIds, so
            ' change them together.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoPresetTextEffectShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return (True)
            End If
            Return (False)
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As Result
            result = New Result()
            ' Only the type id is set and no value is stored, so later lookups see a result typed
            ' as the shape type.
            result.TypeId = OfficeMsoPresetTextEffectShapeType.Id
            accessor.result = result
            accessor.resolved = True
            Return (accessor.result)
        End Function
    End Class
End Class
