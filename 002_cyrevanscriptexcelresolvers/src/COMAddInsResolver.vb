' Registers a resolver named COMAddIns with MEF by exporting it as IElementResolver. The resolver
' maps an Excel application value to an Office COMAddIns value. InitializeMetadata places one
' action in the inherited _actions list. When a script step follows an application result, that
' action's CanHandle accepts it. Execute then reads COMAddIns from the previous step's object and
' stores the wrapped value on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' 增加导出对应Office元素解析器的标记
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class COMAddInsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' 解析操作元数据定义。<br /> 允许属性设置，后面定义的元数据会替换前面定义的元素。
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeMetadata()
        ' The action is built with Nothing in place of ResolverActionAttributes, so it carries no
        ' attribute settings of its own.
        Dim a1 = New action_application_comaddins(Nothing)
        _actions.Add(a1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "COMAddIns"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeCOMAddInsType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance; TypeId returns this same string, which
    ''' keeps the two in step.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.comaddins"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "comaddins"
        End Get
    End Property


    Public Class action_application_comaddins
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, OfficeCOMAddInsType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the previous step's result carries the application type id; a result
        ''' of any other type makes this action decline.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim test = accessor.prev.result.Obj
            Dim collec2 = test.COMAddIns
            ' The value is stored on the accessor and also returned, and resolved is set so the
            ' step counts as handled. The previous result is only read, not replaced.
            accessor.result = OfficeCOMAddInsType.Result(collec2)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
