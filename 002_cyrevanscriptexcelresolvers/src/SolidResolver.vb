' Lets a script invoke Solid on an Excel fill format as a method call rather than a property read.
' InitializeMetadata registers a single nested action. CanHandle accepts that action only when the
' previous step produced a fill format. Execute calls o.Solid() and returns an EmptyType result,
' because the call yields no value. The class is exported through MEF as an IElementResolver.
Option Explicit Off

Imports System.ComponentModel.Composition


Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SolidResolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New()
    End Sub


    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_fillformat_solid(ResolverActionAttributes.None)
        Me._actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Solid"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelFillFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' EmptyType marks that this step yields no value to chain on.
            Return cyrevan.script.common.EmptyType.Id
        End Get
    End Property

'Start Property Resolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.solid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "solid"
        End Get
    End Property
'End Property Resolver

    'Start Sub Resolver
    Public Class action_fillformat_solid
        Inherits ElementResolverAction

        'Start Constructor
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, cyrevan.script.common.EmptyType.Id)
        End Sub
        'End Constructor

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a fill-format predecessor is accepted; every other type id returns False.
            If accessor.prev.result.TypeId = ExcelFillFormatType.Id Then
                Return True
            End If
            Return False
        End Function

'Start Execute
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            ' The call is made only for its effect on the fill; nothing it returns is kept.
            o.Solid()
            ' The empty result replaces the fill format as this step's result, so nothing further
            ' can be resolved on the fill through it.
            accessor.result = cyrevan.script.common.EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    'End Sub Resolver
    End Class

End Class
