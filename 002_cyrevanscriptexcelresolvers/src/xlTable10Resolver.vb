' Resolves xlTable10 to a constant integer on an XlPivotFormatType subject. Export lets a MEF
' container discover the class as an IElementResolver. InitializeMetadata registers one action.
' CanHandle passes only accessors with Has0Params, and Execute stores the integer 19.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))> Public Class xlTable10Resolver : Inherits AbstractExcelResolver
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' These ids repeat SubjectTypeIds and ResultTypeIds, so a change to either pair needs
            ' the other changed as well.
            MyBase.New("noparam", attributes, ExcelXlPivotFormatTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Execute trusts CanHandle's earlier approval. It records 19 on the accessor, flags
            ' the accessor resolved and returns that result.
            accessor.result = IntegerType.Result( 19 )
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim action0 As New action_noparam(ResolverActionAttributes.Normal)
        Me._actions.Add( action0 )
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlTable10"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPivotFormatTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The Id is "excel.xlpivotformattype." followed by the lowercased Name "xltable10". TypeId
    ''' returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlpivotformattype.xltable10"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
