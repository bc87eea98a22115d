' Supplies a parameterless element that, on an Excel subject, yields a value typed only as
' ExcelXlAboveBelowType. The class is exported to MEF as an IElementResolver, and
' InitializeMetadata registers one action. That action's CanHandle accepts zero-argument access,
' and its Execute writes the typed result into the accessor. Resolvers such as
' xlAboveAverageResolver take this same type as their subject, so a script passes through this
' element to reach their integer constants.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

' ***********************************************************************************************************
' XlAboveBelow Enumeration
' ***********************************************************************************************************

' An enumeration representing a method of comparing data to data in a 
' In AutoFilter condition in a range in Excel or in the cells in a data Bar cf (Conditional formatting) range
<Export(GetType(IElementResolver))> _
Public Class XlAboveBelowResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' This action is registered with ResolverActionAttributes.None, while the integer constant
        ' resolvers of this type family pass Constant.
        Dim action_noparam = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlAboveBelow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlAboveBelowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlabovebelow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlabovebelow"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids given here match SubjectTypeIds and ResultTypeIds, so a
            ' change to one must be made in both places.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlAboveBelowType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any access that carries one or more arguments is declined by this action.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Only TypeId is set on this Result and no value is stored, so later member lookups
            ' depend on the type alone.
            Dim result = New common.Result
            result.TypeId = ExcelXlAboveBelowType.Id
            ' The result is stored before resolved is set, so once the accessor reads as resolved
            ' it already holds the object returned below.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
