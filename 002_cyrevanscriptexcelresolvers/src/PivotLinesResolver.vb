Imports cyrevan.script.common

''' <summary>
''' The Export attribute lets MEF discover this class as an IElementResolver, so it does not need to
''' be registered by hand.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class PivotLinesResolver
    Inherits AbstractExcelCollectionResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PivotLines"
        End Get
    End Property

    ''' <summary>
    ''' Steps of this resolver start from a pivot axis and produce a pivot-lines value, and these
    ''' ids must agree with the ones given to the action constructor below.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotAxisType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelPivotLinesType.Id
        End Get
    End Property

    ''' <summary>
    ''' The shared Id lets other code name this resolver without an instance, and TypeId returns the
    ''' same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.pivotlines"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pivotlines"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' Only one action is registered, and it is built with no attributes.
        _actions.Add(New action_pivotaxis_pivotlines(Nothing))
    End Sub

    Public Class action_pivotaxis_pivotlines
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotaxis", attributes, ExcelPivotAxisType.Id, ExcelPivotLinesType.Id)
        End Sub

        ''' <summary>
        ''' The action only claims a step whose previous result is a pivot axis, so Execute can
        ''' assume Obj holds one.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' This If/Else returns the same value as a direct comparison of TypeId with
            ' ExcelPivotAxisType.Id.
            If accessor.prev.result.TypeId = ExcelPivotAxisType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Obj comes from the previous step in the chain, and the PivotLines call is made on
            ' whatever object it holds.
            Dim obj = accessor.prev.result.Obj
            ' The whole lines collection is wrapped at once. Any item selection happens in a
            ' later step of the chain.
            Dim prop = obj.PivotLines()
            accessor.result = ExcelPivotLinesType.Result(prop)
            ' Setting resolved marks the step as handled. The same wrapped value is stored on the
            ' accessor and returned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
