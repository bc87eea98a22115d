' Exposes msoTextEffectShapeArchUpPour as a named integer constant whose subject is the preset
' text effect shape type, and it evaluates to 13. That shape type is what the
' MsoPresetTextEffectShape resolver returns, so this constant is reached through that element. The
' class is exported through MEF. A single Constant action handles bare uses by putting the value
' on the accessor and marking it resolved.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoTextEffectShapeArchUpPourResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' With only this action, a use of the name that passes arguments is not handled by this
        ' resolver.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return ("msoTextEffectShapeArchUpPour")
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return (IntegerType.Id)
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return (OfficeMsoPresetTextEffectShapeType.Id)
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' TypeId reuses this Id, so the id string lives in one place.
            Return ("office.msopresettexteffectshape.msotexteffectshapearchuppour")
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return (Id)
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return ("constant")
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject id must stay equal to SubjectTypeIds, the shape type.
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return (True)
            End If
            Return (False)
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As Result
            ' The fixed value is 13. The accessor stores it, resolved is set to True, and the same
            ' object is returned.
            result = IntegerType.Result(13)
            accessor.result = result
            accessor.resolved = True
            Return (accessor.result)
        End Function
    End Class
End Class
