' Exposes the InsideWidth property of an Excel plot-area object to scripts as a Double that can be
' read or assigned. InitializeMetadata registers a single action. That action's CanHandle accepts
' a step only when the previous step produced a plot-area value. Its Execute then reads or writes
' the property late-bound on that value's underlying object. The remaining properties report the
' resolver's name, its subject and result type ids, and the id used to look it up.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' Converter = InsideWidth
''' Result = Double
''' Type ID = excel.insidewidth
<Export(GetType(IElementResolver))> _
Public Class InsideWidthResolver
    Inherits AbstractExcelResolver

#Region "Constants"
    ''' <summary>
    ''' The value 0 is handed unchanged to the action constructor in InitializeMetadata and is the
    ''' only attributes value this resolver uses.
    ''' </summary>
    Const ATTRS_ACTION_PLOTAREA_INSIDEWIDTH As ResolverActionAttributes = 0
#End Region

#Region "Overrides"
    ''' <summary>
    ''' Adds the one action to the inherited _actions list, which is where this resolver's actions
    ''' are held.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim Action1 As New action_plotarea_insidewidth(ATTRS_ACTION_PLOTAREA_INSIDEWIDTH)
        Me._actions.Add(Action1)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "InsideWidth"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPlotAreaType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.insidewidth"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returns the shared Id, so an instance reports the same excel.insidewidth id that
            ' callers get from InsideWidthResolver.Id.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "insidewidth"
        End Get
    End Property

#End Region

    Public Class action_plotarea_insidewidth
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("plotarea", attributes, ExcelPlotAreaType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matching depends only on the type id of the preceding result; the resolver, scope
            ' and context arguments are not consulted.
            If accessor.prev.result.TypeId = ExcelPlotAreaType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The Double is passed as a number so the late-bound set does not
                ' depend on the current culture.
                Dim v As Double = accessor.value.DoubleVal
                Dim instance = accessor.prev.result.Obj
                instance.InsideWidth = v
                ' After an assignment the step's result is the plot-area value itself, not the new
                ' width.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim instance = accessor.prev.result.Obj
                Dim resultObj = instance.InsideWidth
                ' The raw width read from the object is wrapped by DoubleType.Result before it
                ' becomes the step's result.
                accessor.result = DoubleType.Result(resultObj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


End Class
