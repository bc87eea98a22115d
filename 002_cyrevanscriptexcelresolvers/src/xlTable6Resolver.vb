' Exposes xlTable6 as the integer 15 on values typed ExcelXlPivotFormatTypeType. The class is
' exported through MEF as an IElementResolver. InitializeMetadata adds the one parameterless
' action, whose type ids line up with SubjectTypeIds and ResultTypeIds. Execute then returns the
' integer through the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlTable6Resolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New
    End Sub
    Protected Overrides Sub InitializeMetadata()
        ' Serializable, matching the other pivot-format constants.
        Dim action0 As New action_noparam(ResolverActionAttributes.serializable)
        MyBase._actions.Add(action0)
    End Sub
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotFormatTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any parameters cause this action to decline.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 6 plus nine gives 15, in step with the neighbouring xlTable values 14 and 16.
            Dim resultValue As Result = IntegerType.Result(15)
            accessor.result = resultValue
            accessor.resolved = True
            ' Returns the object stored on the accessor, after flagging it resolved.
            Return accessor.result
        End Function
    End Class
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTable6"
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
            ' Lowercased Name under the pivot-format-type prefix, reused as TypeId.
            Return "excel.xlpivotformattype.xltable6"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return [Id]
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Shares the "constant" key with the other constant resolvers.
            Return "constant"
        End Get
    End Property
End Class
