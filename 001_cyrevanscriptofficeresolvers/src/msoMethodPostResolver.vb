' Supplies the integer constant msoMethodPost, valued 1, beneath the MsoExtraInfoMethod
' enumeration. Exported through MEF as an IElementResolver, it registers a single Constant action
' from OfficeMsoExtraInfoMethodType to IntegerType. CanHandle accepts only a parameterless access.
' Execute then writes IntegerType.Result(1) to the accessor and sets resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoMethodPostResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoMethodPost"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shares this subject with msoMethodGet, so the two are the enumeration's members in
            ' this set.
            Return OfficeMsoExtraInfoMethodType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoextrainfomethod.msomethodpost"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoMethodPostResolver.Id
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
            ' Repeats the subject and result ids reported above; keep both places consistent.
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
            ' Example: a parameterless read yields 1, against 0 for msoMethodGet. The value goes
            ' onto the accessor before the resolved flag is set.
            Dim res As Result = IntegerType.Result(1)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
