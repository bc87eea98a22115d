' Exposes a callout format's Gap as a script element that reads or writes a double. Composition
' finds the class through its export, and InitializeMetadata registers the one action it adds. The
' type-id properties declare a callout format subject and a double result. At evaluation the
' action checks that the previous step in the accessor chain yielded a callout format. It then
' either assigns Gap on that object or wraps the current value as a double.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.excel.wrappers

<Export(GetType(IElementResolver))>
Public Class GapResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action is built with Nothing for its attributes and takes the callout format type as
        ' its subject and the double type as its result.
        _actions.Add(New action_calloutformat_gap(Nothing))
    End Sub

    ''' <summary>
    ''' resolver名字
    ''' </summary>
    ''' <value></value>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Gap"
        End Get
    End Property
    ''' <summary>
    ''' resolver可解析的目标对象TypeId
    ''' </summary>
    ''' <value></value>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelCalloutFormatType.Id
        End Get
    End Property
    ''' <summary>
    ''' resolver取值或aciton执行结果的TypeId
    ''' </summary>
    ''' <value></value>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.gap"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "gap"
        End Get
    End Property


    Public Class action_calloutformat_gap
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("calloutformat", attributes, ExcelCalloutFormatType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matching looks only at the previous result's type id, so any earlier step tagged as
            ' a callout format qualifies.
            If accessor.prev.result.TypeId = ExcelCalloutFormatType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' 1) 正常取值, 2)取值后调用方法, 3)取值的同时设置取值器的值(或调用正确的方法设置值)
        ''' </summary>
        ''' <param name="resolver"></param>
        ''' <param name="scope"></param>
        ''' <param name="context"></param>
        ''' <param name="accessor"></param>
        ''' <returns></returns>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The double reaches Gap as a number, so the current culture plays no part.
                Dim val As Double = accessor.value.DoubleVal
                ' Obj is reached by late binding, so Gap is resolved on the underlying object at
                ' run time rather than checked at compile time.
                With accessor.prev.result.Obj
                    .Gap = val
                End With
                ' After a set, the result is the callout format itself, not the number, so a
                ' following step in the chain keeps working on the same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim val = .Gap
                    ' Reading yields a double result, which matches ResultTypeIds.
                    accessor.result = DoubleType.Result(val)
                End With
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


End Class
