' Exposes the ImArgument worksheet function to scripts when the previous step yields a
' worksheet-function object. The class is exported through MEF as an IElementResolver, reports a
' string result, and registers one action with a single Arg1 parameter. When that action runs, it
' parses the accessor's first parameter and calls ImArgument with it on the worksheet-function
' object. The returned value is converted to text and stored as the accessor's result.
Option Explicit On

Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Represents the IMARGUMENT member of the Excel.WorksheetFunction object.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ImArgumentResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Matches the method name that Execute invokes on the subject object.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ImArgument"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' A string result is declared, so Execute passes the call's return value through CStr.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared id; the instance TypeId returns the same value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.imargument"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ImArgumentResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "imargument"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        '' //////////////////////////////////////////////////////////////////
        ''
        '' Initialize common Actions
        ''
        '' //////////////////////////////////////////////////////////////////
        Dim a1 As New action_worksheetfunction_imargument(0)
        ' One parameter, Arg1, is declared with ObjectType.Id and False as its third argument.
        ' Only this first parameter is read in Execute.
        Dim a1p1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        a1.Add(a1p1)
        _actions.Add(a1)
    End Sub

    Public Class action_worksheetfunction_imargument
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base receives the same subject and result ids that the outer resolver exposes,
            ' keeping the metadata consistent.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Acceptance depends only on the previous step's result type id.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' There is no separate setting branch, so the function call happens on every Execute.
            With accessor.prev.result.Obj
                ' ParseAccessorParam prepares the raw first parameter before it is passed to
                ' ImArgument.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim retVal = .ImArgument(param1)
                ' The return value is converted by CStr and wrapped as a string, replacing the
                ' worksheet-function object as the chain's result.
                accessor.result = StringType.Result(CStr(retVal))
                accessor.resolved = True
            End With
            ' Returns the string result stored just above.
            Return accessor.result
        End Function

    End Class

End Class
