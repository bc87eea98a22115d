' Exposes xlTable7 as the integer 16 on values typed ExcelXlPivotFormatTypeType. The class is
' exported through MEF as an IElementResolver. InitializeMetadata registers one parameterless
' action, and that action's ids match SubjectTypeIds and ResultTypeIds. Execute sets the integer
' Result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlTable7Resolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New
    End Sub
    Protected Overrides Sub InitializeMetadata()
        ' Serializable, like the other xlTable constants.
        Dim action0 As New action_noparam(ResolverActionAttributes.serializable)
        MyBase._actions.Add(action0)
    End Sub
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotFormatTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only zero-parameter access is handled.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 7 plus nine gives 16 under the xlTable numbering.
            Dim resultValue As Result = IntegerType.Result(16)
            accessor.result = resultValue
            accessor.resolved = True
            ' Stores the result, flags the accessor resolved, and returns the stored object.
            Return accessor.result
        End Function
    End Class
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTable7"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotFormatTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The lowercased Name under the pivot-format-type prefix; TypeId returns it.
            Return "excel.xlpivotformattype.xltable7"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return [Id]
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Uses the "constant" key common to the constant resolvers here.
            Return "constant"
        End Get
    End Property
End Class
