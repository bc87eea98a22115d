' Supplies the integer constant msoExtrusionColorAutomatic, valued 1, beneath the
' MsoExtrusionColorType enumeration. Exported through MEF as an IElementResolver, it registers one
' Constant action. That action maps OfficeMsoExtrusionColorTypeType to IntegerType. When the
' accessor has no parameters, Execute stores IntegerType.Result(1) on it and marks it resolved;
' any access with arguments is declined by CanHandle.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Office Constants
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoExtrusionColorAutomaticResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoExtrusionColorAutomatic"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The same type id that MsoExtrusionColorTypeResolver puts on its Result, so this
            ' constant sits under that enumeration.
            Return OfficeMsoExtrusionColorTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The prefix is MsoExtrusionColorTypeResolver.Id followed by this constant's lowercase
            ' name.
            Return "office.msoextrusioncolortype.msoextrusioncolorautomatic"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoExtrusionColorAutomaticResolver.Id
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
            ' Example: a parameterless read yields 1; msoExtrusionColorCustom gives 2 and
            ' msoExtrusionColorTypeMixed gives -2 under the same subject.
            Dim res As Result = IntegerType.Result(1)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
