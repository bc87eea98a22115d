' Gets or sets RectangleLeft of an Excel rectangular gradient as a Double. A single action is
' registered, and its CanHandle admits only the rectangular gradient type id. Execute assigns the
' script number when isSettingValue is set and otherwise reads the property into a DoubleType
' result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' 左边距
''' </summary>
<Export(GetType(IElementResolver))>
Public Class RectangleLeftResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One subject type means one action; the attributes value 0 is passed as it is.
        Dim action_rectangulargradient_rectangleleft As action_rectangulargradient_rectangleleft = New action_rectangulargradient_rectangleleft(0)
        Me._actions.Add(action_rectangulargradient_rectangleleft)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "RectangleLeft"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return cyrevan.script.excel.ExcelRectangularGradientType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.rectangleleft"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "rectangleleft"
        End Get
    End Property

    Public Class action_rectangulargradient_rectangleleft
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject and result ids agree with the outer class's SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("rectangulargradient", attributes, cyrevan.script.excel.ExcelRectangularGradientType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any previous result whose type id differs, even by case, is refused, because the
            ' comparison is a plain string equality.
            If accessor.prev.result.TypeId = cyrevan.script.excel.ExcelRectangularGradientType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The number is read through DoubleVal and assigned as a Double.
                Dim val As Double = accessor.value.DoubleVal
                Dim o = accessor.prev.result.Obj
                ' Setting 0.5 assigns 0.5, and the gradient stays the result, so a chain can
                ' continue on it.
                o.RectangleLeft = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                ' A read replaces the gradient with the Double wrapped by DoubleType.Result.
                Dim v = o.RectangleLeft
                accessor.result = DoubleType.Result(v)
                accessor.resolved = True
            End If
            ' Both branches return what they stored in accessor.result.
            Return accessor.result
        End Function
    End Class
End Class
