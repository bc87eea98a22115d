' Exposes msoTextEffectShapeArchUpCurve as an integer constant under the preset text effect shape
' type, and it resolves to 9. The MsoPresetTextEffectShape resolver yields that shape type, so
' this constant is reached through it. MEF registers the class through its Export attribute.
' InitializeMetadata adds one Constant action, whose CanHandle requires zero arguments and whose
' Execute stores the integer result on the accessor.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoTextEffectShapeArchUpCurveResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Only this action is registered, so uses that pass arguments find no handler in this
        ' resolver.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return ("msoTextEffectShapeArchUpCurve")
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
            ' Both Id and TypeId return this string, so the two ids stay in step.
            Return ("office.msopresettexteffectshape.msotexteffectshapearchupcurve")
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
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Example: msoTextEffectShapeArchUpCurve alone returns True; the same name with an
            ' argument returns False.
            If accessor.Has0Params Then
                Return (True)
            End If
            Return (False)
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As Result
            ' The value is 9. Setting accessor.result together with resolved tells the caller the
            ' element is complete.
            result = IntegerType.Result(9)
            accessor.result = result
            accessor.resolved = True
            Return (accessor.result)
        End Function
    End Class
End Class
