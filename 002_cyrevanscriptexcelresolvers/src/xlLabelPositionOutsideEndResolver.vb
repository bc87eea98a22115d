' Resolves xlLabelPositionOutsideEnd to the fixed integer 2 on an ExcelXlDataLabelPositionType
' subject, under the id excel.xldatalabelposition.xllabelpositionoutsideend. InitializeMetadata
' registers the single ready action. That action accepts only parameterless access and puts
' IntegerType.Result(2) on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script


<Export(GetType(IElementResolver))> _
Public Class xlLabelPositionOutsideEndResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.ready)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLabelPositionOutsideEnd"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Matches only subjects carrying the data-label-position type id.
            Return ExcelXlDataLabelPositionType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            ' The dotted prefix, then the lower-cased Name.
            Return "excel.xldatalabelposition.xllabelpositionoutsideend"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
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
            ' Passes the subject type id and then the result type id, in the same order as the
            ' resolver's properties.
            MyBase.New("noparam", attributes, ExcelXlDataLabelPositionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any parameters make this return False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The inputs are not read, so the value is always 2; xlDataLabelsShowValue also
            ' returns 2, but under its own subject type.
            Dim result = IntegerType.Result(2)
            accessor.result = result
            ' Assigning the result before setting the flag means resolved is never True while the
            ' result is unset.
            accessor.resolved = true
            Return accessor.result
        End Function
    End Class
End Class
