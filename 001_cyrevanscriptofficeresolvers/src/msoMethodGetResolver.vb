' Supplies the integer constant msoMethodGet, valued 0, beneath the MsoExtraInfoMethod
' enumeration. Exported through MEF as an IElementResolver, it registers one Constant action
' mapping OfficeMsoExtraInfoMethodType to IntegerType. When the accessor has no parameters,
' Execute stores IntegerType.Result(0) on it and marks it resolved. Its sibling msoMethodPost
' resolves to 1.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Office Constants
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoMethodGetResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoMethodGet"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The type id MsoExtraInfoMethodResolver assigns to its Result, which ties this
            ' constant to that enumeration.
            Return OfficeMsoExtraInfoMethodType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The prefix matches MsoExtraInfoMethodResolver.Id.
            Return "office.msoextrainfomethod.msomethodget"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoMethodGetResolver.Id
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
            MyBase.New("noparam", attributes, OfficeMsoExtraInfoMethodType.Id, IntegerType.Id)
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
            ' Example: a parameterless read yields 0. It is stored, the accessor is marked
            ' resolved, and accessor.result is returned.
            Dim res As Result = IntegerType.Result(0)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
