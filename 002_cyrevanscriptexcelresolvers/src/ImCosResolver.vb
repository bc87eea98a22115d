' Exposes the ImCos worksheet function to scripts when the previous step yields a
' worksheet-function object. The MEF-exported resolver reports a string result and registers one
' action with a single Arg1 parameter. At run time the action parses the accessor's first
' parameter and calls ImCos with it on the worksheet-function object. It stores the outcome,
' converted with CStr, as a string result.
Option Explicit On

Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Represents the IMCOS member of the Excel.WorksheetFunction object.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ImCosResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Same text as the method that Execute invokes on the subject object.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ImCos"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' A string result is declared, which is why Execute converts the return value with CStr.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id is available without an instance; TypeId returns it.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.imcos"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ImCosResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "imcos"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        '' //////////////////////////////////////////////////////////////////
        ''
        '' Initialize common Actions
        ''
        '' //////////////////////////////////////////////////////////////////
        Dim a1 As New action_worksheetfunction_imcos(0)
        ' The single parameter, Arg1, uses ObjectType.Id and False as its third argument. Execute
        ' forwards only this first parameter.
        Dim a1p1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        a1.Add(a1p1)
        _actions.Add(a1)
    End Sub

    Public Class action_worksheetfunction_imcos
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids passed here are the same ones the outer resolver reports.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous step's result type id decides whether this action runs.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute has no setting branch, so ImCos is called every time it runs.
            With accessor.prev.result.Obj
                ' ParseAccessorParam converts the raw first parameter before it is passed to
                ' ImCos.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim retVal = .ImCos(param1)
                ' The return value becomes text through CStr and is wrapped as a string result,
                ' replacing the worksheet-function object in the chain.
                accessor.result = StringType.Result(CStr(retVal))
                accessor.resolved = True
            End With
            ' Returns the result stored on the accessor just above.
            Return accessor.result
        End Function

    End Class

End Class
