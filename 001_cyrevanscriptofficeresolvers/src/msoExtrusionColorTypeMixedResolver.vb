' Supplies the integer constant msoExtrusionColorTypeMixed, valued -2, beneath the
' MsoExtrusionColorType enumeration. Exported through MEF as an IElementResolver, it registers one
' Constant action from OfficeMsoExtrusionColorTypeType to IntegerType. When no parameters are
' present, Execute sets IntegerType.Result(-2) on the accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Office Constants
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoExtrusionColorTypeMixedResolver
    Inherits AbstractOfficeResolver


    ''' <summary>
    ''' Constant rather than Enumeration: this element yields a number instead of a type.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoExtrusionColorTypeMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoExtrusionColorTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Built from the enumeration's id plus this constant's lowercase name.
            Return "office.msoextrusioncolortype.msoextrusioncolortypemixed"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoExtrusionColorTypeMixedResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoExtrusionColorTypeType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any access with arguments gets False here.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ' Resolving operator -, no params 
        '************************************************************************************************************************************
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value is negative: -2, unlike the positive 1 and 2 of its siblings, so callers
            ' handling these integers must allow negatives.
            Dim res As Result = IntegerType.Result(-2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
