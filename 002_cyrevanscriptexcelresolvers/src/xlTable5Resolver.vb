' Exposes xlTable5 as the integer 14 on values typed ExcelXlPivotFormatTypeType. The class is
' exported through MEF as an IElementResolver. InitializeMetadata registers a single parameterless
' action. The subject and result ids handed to that action equal this resolver's SubjectTypeIds
' and ResultTypeIds.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlTable5Resolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New
    End Sub
    Protected Overrides Sub InitializeMetadata()
        ' Serializable, as for the other xlTable constants.
        Dim action0 As New action_noparam(ResolverActionAttributes.serializable)
        MyBase._actions.Add(action0)
    End Sub
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotFormatTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a zero-parameter access is accepted here.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 5 plus nine gives 14, keeping the xlTable sequence contiguous between 13 and 15.
            Dim resultValue As Result = IntegerType.Result(14)
            accessor.result = resultValue
            accessor.resolved = True
            ' Marks the accessor resolved and returns its stored result.
            Return accessor.result
        End Function
    End Class
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTable5"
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
            Return "excel.xlpivotformattype.xltable5"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return [Id]
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Uses the "constant" key shared with the other constant resolvers.
            Return "constant"
        End Get
    End Property
End Class
