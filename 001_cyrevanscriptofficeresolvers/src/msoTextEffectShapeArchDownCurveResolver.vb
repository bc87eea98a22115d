' Exposes msoTextEffectShapeArchDownCurve as an integer constant whose subject is the preset text
' effect shape type, and it resolves to 10. That subject type is the result type of the
' MsoPresetTextEffectShape resolver in this set, so this constant is reached through that element.
' The class is exported through MEF. InitializeMetadata registers one Constant action for
' zero-argument uses, whose Execute stores the value on the accessor.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoTextEffectShapeArchDownCurveResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' A single action is registered, so argument-bearing uses of this name have no handler
        ' here.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return ("msoTextEffectShapeArchDownCurve")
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
            ' The id sits under msopresettexteffectshape; TypeId returns it unchanged.
            Return ("office.msopresettexteffectshape.msotexteffectshapearchdowncurve")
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
            ' Unlike the msoTextEffect constants, the subject here is the shape type; it must
            ' match SubjectTypeIds.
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
            ' The fixed value is 10. The result is placed on the accessor, resolved is set, and
            ' the same object is returned.
            result = IntegerType.Result(10)
            accessor.result = result
            accessor.resolved = True
            Return (accessor.result)
        End Function
    End Class
End Class
