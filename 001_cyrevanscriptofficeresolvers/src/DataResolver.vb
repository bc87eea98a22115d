' Provides a Data element for values that carry the policy item type id, returning the underlying
' object's Data property as a script string. The class is exported via MEF as an IElementResolver.
' InitializeMetadata registers one action with no parameters, and the property block advertises
' the policy item subject and the string result. During evaluation CanHandle gates on the previous
' element's type id, and Execute reads the property late-bound, converts it with CStr and records
' it on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "PolicyItem interface"
#Region "resolver declaration"
<Export(GetType(IElementResolver))>
Public Class DataResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Add available actions
        _actions.Add(New action_policyitem_data(0))
    End Sub

#Region "type attributes"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Data"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficePolicyItemType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "office.data"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "data"
        End Get
    End Property
#End Region

#Region "resolver actions"
    Public Class action_policyitem_data
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("policyitem", attributes, OfficePolicyItemType.Id, StringType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return accessor.prev.result.TypeId = OfficePolicyItemType.Id
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim _office As Object = accessor.prev.result.Obj
            ' Execute has no isSettingValue branch, so every call reads the property, whatever the
            ' accessor's mode.
            Dim result As Object = _office.Data
            ' CStr applies Visual Basic conversion rules to whatever the late-bound property
            ' returns, and a value it cannot convert throws InvalidCastException.
            accessor.result = StringType.Result(CStr(result))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
#End Region
#End Region
