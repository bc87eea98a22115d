Imports cyrevan.script.excel.resolvers
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

Namespace Global.cyrevan.script.excel

    ''' <summary>
    ''' Exported under the IDSL contract so MEF composition finds this language extension. Without
    ''' the attribute the class still compiles, but the host never sees it.
    ''' </summary>
    <Export(GetType(IDSL))>
    Public Class ExcelDSL
        Inherits AbstractDSL

        ''' <summary>
        ''' Kept public and parameterless because MEF creates the export through this constructor.
        ''' Adding parameters without marking an importing constructor would stop the part from
        ''' being built.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Overrides ReadOnly Property GetResourceManager As System.Resources.ResourceManager
            Get
                ' Hands the host this plug-in's own resource set, so resource lookups for this
                ' language read from this assembly rather than from the common library.
                Return My.Resources.ResourceManager
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel"
            End Get
        End Property

        Public Overrides ReadOnly Property TypeId As String
            Get
                ' Forwards to the shared Id so the instance value and the static value used
                ' elsewhere cannot drift apart.
                Return Id
            End Get
        End Property

        Public Shared ReadOnly Property Id As String
            Get
                ' Every result type Id in this file begins with this value and a dot, e.g. "excel"
                ' gives "excel.xlwindowstate". Keep them in step if this changes.
                Return "excel"
            End Get
        End Property
    End Class

    ''' <summary>
    ''' One exported enumeration result type. MEF gathers every IResultType export, so each class in
    ''' this file registers itself only by carrying this attribute.
    ''' </summary>
    <Export(GetType(cyrevan.script.common.IResultType))>
    Public Class ExcelXlWebFormattingType
        Inherits AbstractExcelResultType

        Public Overrides ReadOnly Property TypeId As String
            Get
                ' Returns the shared Id so an instance reports the same identifier that Result(o)
                ' stamps on its values.
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                ' Marks values of this type as enumeration values. The factory below builds them
                ' with the two-argument Result constructor, unlike the reference types further
                ' down.
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id As String
            Get
                ' Stamped onto every Result made by Result(o), so changing it changes the
                ' identifier other code sees for these values. It is the display name lower-cased,
                ' with the leading "Excel " turned into "excel.", e.g. "Excel XlWebFormatting"
                ' gives "excel.xlwebformatting".
                Return "excel.xlwebformatting"
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlWebFormatting"
            End Get
        End Property

        ''' <summary>
        ''' Creates an excel xlwebformatting result
        ''' </summary>
        ''' <param name="o"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Result(o As Object) As Result
            ' Passes Nothing first and the wrapped value second. The reference-type factories pass
            ' the value as the only argument, so the two kinds must not be mixed up when adding a
            ' type.
            Dim res As New Result(Nothing, o)
            ' Set after construction so the returned result carries this type's Id whatever the
            ' constructor left in TypeId.
            res.TypeId = Id
            Return res
        End Function

        ''' <summary>
        ''' <para>
        ''' Checks if the given object is of type xlwebformatting. If true, this method returns true.
        ''' </para>
        ''' <para>
        ''' This method returns true and Result.EnumValue is Integer if secondary type of result (Result.Type) is enum and
        ''' the value of enum (Result.EnumValue) is contained in the AbstractResultType.GetEnumFields.
        ''' </para>
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            ' Adds no check of its own, so whether a value counts as this type is decided entirely
            ' by the base class.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Enumeration result type registered through MEF like the others. Its Id is "excel." plus the
    ''' lower-cased name after "Excel ".
    ''' </summary>
    <Export(GetType(cyrevan.script.common.IResultType))>
    Public Class ExcelXlWebSelectionTypeType
        Inherits AbstractExcelResultType

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id As String
            Get
                ' Must stay unique among the exported ids, because it is the only thing that tells
                ' this type's results apart from the other enumeration results built the same way.
                Return "excel.xlwebselectiontype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlWebSelectionType"
            End Get
        End Property

        ''' <summary>
        ''' Creates an excel xlwebselectiontype result
        ''' </summary>
        ''' <param name="o"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Result(o As Object) As Result
            ' Same two-argument shape as every other enumeration factory in this file, with
            ' Nothing first.
            Dim res As New Result(Nothing, o)
            ' Tagging happens after construction, so the result is only identifiable as this type
            ' once this line has run.
            res.TypeId = Id
            Return res
        End Function

        ''' <summary>
        ''' <para>
        ''' Checks if the given object is of type xlwebselectiontype. If true, this method returns true.
        ''' </para>
        ''' <para>
        ''' This method returns true and Result.EnumValue is Integer if secondary type of result (Result.Type) is enum and
        ''' the value of enum (Result.EnumValue) is contained in the AbstractResultType.GetEnumFields.
        ''' </para>
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Enumeration result type for window states, registered through the IResultType export.
    ''' </summary>
    <Export(GetType(cyrevan.script.common.IResultType))>
    Public Class ExcelXlWindowStateType
        Inherits AbstractExcelResultType

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id As String
            Get
                ' Lower-cased form of the display name, e.g. "Excel XlWindowState" gives
                ' "excel.xlwindowstate".
                Return "excel.xlwindowstate"
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlWindowState"
            End Get
        End Property

        ''' <summary>
        ''' Creates an excel xlwindowstate result
        ''' </summary>
        ''' <param name="o"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            ' Without this line the result would not carry this type's Id.
            res.TypeId = Id
            Return res
        End Function

        ''' <summary>
        ''' <para>
        ''' Checks if the given object is of type xlwindowstate. If true, this method returns true.
        ''' </para>
        ''' <para>
        ''' This method returns true and Result.EnumValue is Integer if secondary type of result (Result.Type) is enum and
        ''' the value of enum (Result.EnumValue) is contained in the AbstractResultType.GetEnumFields.
        ''' </para>
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Enumeration result type for window kinds, registered through the IResultType export.
    ''' </summary>
    <Export(GetType(cyrevan.script.common.IResultType))>
    Public Class ExcelXlWindowTypeType
        Inherits AbstractExcelResultType

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id As String
            Get
                Return "excel.xlwindowtype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlWindowType"
            End Get
        End Property

        ''' <summary>
        ''' Creates an excel xlwindowtype result
        ''' </summary>
        ''' <param name="o"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            ' Stamps the shared Id, so values made here and the TypeId this instance reports
            ' always match.
            res.TypeId = Id
            Return res
        End Function

        ''' <summary>
        ''' <para>
        ''' Checks if the given object is of type xlwindowtype. If true, this method returns true.
        ''' </para>
        ''' <para>
        ''' This method returns true and Result.EnumValue is Integer if secondary type of result (Result.Type) is enum and
        ''' the value of enum (Result.EnumValue) is contained in the AbstractResultType.GetEnumFields.
        ''' </para>
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Enumeration result type for window views, registered through the IResultType export.
    ''' </summary>
    <Export(GetType(cyrevan.script.common.IResultType))>
    Public Class ExcelXlWindowViewType
        Inherits AbstractExcelResultType

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id As String
            Get
                Return "excel.xlwindowview"
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlWindowView"
            End Get
        End Property

        ''' <summary>
        ''' Creates an excel xlwindowview result
        ''' </summary>
        ''' <param name="o"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            ' Stamps the shared Id onto the new result so it can be recognised as this type.
            res.TypeId = Id
            Return res
        End Function

        ''' <summary>
        ''' <para>
        ''' Checks if the given object is of type xlwindowview. If true, this method returns true.
        ''' </para>
        ''' <para>
        ''' This method returns true and Result.EnumValue is Integer if secondary type of result (Result.Type) is enum and
        ''' the value of enum (Result.EnumValue) is contained in the AbstractResultType.GetEnumFields.
        ''' </para>
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Enumeration result type. Its Id keeps the doubled "xl" from the name, e.g. "Excel
    ''' XlXLMMacroType" gives "excel.xlxlmmacrotype".
    ''' </summary>
    <Export(GetType(cyrevan.script.common.IResultType))>
    Public Class ExcelXlXLMMacroTypeType
        Inherits AbstractExcelResultType

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id As String
            Get
                Return "excel.xlxlmmacrotype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlXLMMacroType"
            End Get
        End Property

        ''' <summary>
        ''' Creates an excel xlxlmmacrotype result
        ''' </summary>
        ''' <param name="o"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            ' Stamps the shared Id onto the new result so it can be recognised as this type.
            res.TypeId = Id
            Return res
        End Function

        ''' <summary>
        ''' <para>
        ''' Checks if the given object is of type xlxlmmacrotype. If true, this method returns true.
        ''' </para>
        ''' <para>
        ''' This method returns true and Result.EnumValue is Integer if secondary type of result (Result.Type) is enum and
        ''' the value of enum (Result.EnumValue) is contained in the AbstractResultType.GetEnumFields.
        ''' </para>
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Enumeration result type for export outcomes, registered through the IResultType export.
    ''' </summary>
    <Export(GetType(cyrevan.script.common.IResultType))>
    Public Class ExcelXlXmlExportResultType
        Inherits AbstractExcelResultType

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id As String
            Get
                Return "excel.xlxmlexportresult"
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlXmlExportResult"
            End Get
        End Property

        ''' <summary>
        ''' Creates an excel xlxmlexportresult result
        ''' </summary>
        ''' <param name="o"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            ' Stamps the shared Id onto the new result so it can be recognised as this type.
            res.TypeId = Id
            Return res
        End Function

        ''' <summary>
        ''' <para>
        ''' Checks if the given object is of type xlxmlexportresult. If true, this method returns true.
        ''' </para>
        ''' <para>
        ''' This method returns true and Result.EnumValue is Integer if secondary type of result (Result.Type) is enum and
        ''' the value of enum (Result.EnumValue) is contained in the AbstractResultType.GetEnumFields.
        ''' </para>
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Enumeration result type for import outcomes, registered through the IResultType export.
    ''' </summary>
    <Export(GetType(cyrevan.script.common.IResultType))>
    Public Class ExcelXlXmlImportResultType
        Inherits AbstractExcelResultType

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id As String
            Get
                Return "excel.xlxmlimportresult"
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlXmlImportResult"
            End Get
        End Property

        ''' <summary>
        ''' Creates an excel xlxmlimportresult result
        ''' </summary>
        ''' <param name="o"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            ' Stamps the shared Id onto the new result so it can be recognised as this type.
            res.TypeId = Id
            Return res
        End Function

        ''' <summary>
        ''' <para>
        ''' Checks if the given object is of type xlxmlimportresult. If true, this method returns true.
        ''' </para>
        ''' <para>
        ''' This method returns true and Result.EnumValue is Integer if secondary type of result (Result.Type) is enum and
        ''' the value of enum (Result.EnumValue) is contained in the AbstractResultType.GetEnumFields.
        ''' </para>
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Enumeration result type for load options, registered through the IResultType export.
    ''' </summary>
    <Export(GetType(cyrevan.script.common.IResultType))>
    Public Class ExcelXlXmlLoadOptionType
        Inherits AbstractExcelResultType

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id As String
            Get
                Return "excel.xlxmlloadoption"
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlXmlLoadOption"
            End Get
        End Property

        ''' <summary>
        ''' Creates an excel xlxmlloadoption result
        ''' </summary>
        ''' <param name="o"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            ' Stamps the shared Id onto the new result so it can be recognised as this type.
            res.TypeId = Id
            Return res
        End Function

        ''' <summary>
        ''' <para>
        ''' Checks if the given object is of type xlxmlloadoption. If true, this method returns true.
        ''' </para>
        ''' <para>
        ''' This method returns true and Result.EnumValue is Integer if secondary type of result (Result.Type) is enum and
        ''' the value of enum (Result.EnumValue) is contained in the AbstractResultType.GetEnumFields.
        ''' </para>
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Enumeration result type, registered through the IResultType export.
    ''' </summary>
    <Export(GetType(cyrevan.script.common.IResultType))>
    Public Class ExcelXlYesNoGuessType
        Inherits AbstractExcelResultType

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id As String
            Get
                Return "excel.xlyesnoguess"
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlYesNoGuess"
            End Get
        End Property

        ''' <summary>
        ''' Creates an excel xlyesnoguess result
        ''' </summary>
        ''' <param name="o"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            ' Stamps the shared Id onto the new result so it can be recognised as this type.
            res.TypeId = Id
            Return res
        End Function

        ''' <summary>
        ''' <para>
        ''' Checks if the given object is of type xlyesnoguess. If true, this method returns true.
        ''' </para>
        ''' <para>
        ''' This method returns true and Result.EnumValue is Integer if secondary type of result (Result.Type) is enum and
        ''' the value of enum (Result.EnumValue) is contained in the AbstractResultType.GetEnumFields.
        ''' </para>
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' First of the reference result types. These override IsReferenceType instead of IsEnumType
    ''' and wrap a value with the one-argument Result constructor.
    ''' </summary>
    <Export(GetType(cyrevan.script.common.IResultType))>
    Public Class ExcelXmlDataBindingType
        Inherits AbstractExcelResultType

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                ' Marks values of this type as references rather than enumeration values. This is
                ' what separates the types below from the ones above.
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id As String
            Get
                Return "excel.xmldatabinding"
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XmlDataBinding"
            End Get
        End Property

        ''' <summary>
        ''' Creates an excel xmldatabinding result
        ''' </summary>
        ''' <param name="o"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Result(o As Object) As Result
            ' Single-argument constructor, unlike the enumeration factories, which pass Nothing
            ' first and the value second.
            Dim res As New Result(o)
            res.TypeId = Id
            Return res
        End Function

        ''' <summary>
        ''' Checks if the given object is of type xmldatabinding. If true, this method returns true.
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Collection result type. It pairs a default member with the element type that member yields.
    ''' </summary>
    <Export(GetType(cyrevan.script.common.IResultType))>
    Public Class ExcelXmlMapsType
        Inherits AbstractExcelResultType

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id As String
            Get
                Return "excel.xmlmaps"
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XmlMaps"
            End Get
        End Property

        Public Overrides ReadOnly Property DefaultMember As String
            Get
                ' Member used when a maps value is used without naming one. Its results are typed
                ' by DefaultMemberType below, so the two must describe the same member.
                Return "excel.item"
            End Get
        End Property

        Public Overrides ReadOnly Property DefaultMemberType As String
            Get
                ' Uses the element type's shared Id instead of repeating "excel.xmlmap", so a
                ' rename of that Id carries over here.
                Return ExcelXmlMapType.Id
            End Get
        End Property

        ''' <summary>
        ''' Creates an excel xmlmaps result
        ''' </summary>
        ''' <param name="o"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Result(o As Object) As Result
            ' Stamps the collection Id. The elements reached through the default member are typed
            ' separately as ExcelXmlMapType.Id.
            Dim res As New Result(o)
            res.TypeId = Id
            Return res
        End Function

        ''' <summary>
        ''' Checks if the given object is of type xmlmaps. If true, this method returns true.
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Element type for the maps collection. Its Id is the DefaultMemberType of ExcelXmlMapsType.
    ''' </summary>
    <Export(GetType(cyrevan.script.common.IResultType))>
    Public Class ExcelXmlMapType
        Inherits AbstractExcelResultType

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id As String
            Get
                ' Referenced by ExcelXmlMapsType.DefaultMemberType, so changing it also changes
                ' what that collection's default member reports.
                Return "excel.xmlmap"
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XmlMap"
            End Get
        End Property

        ''' <summary>
        ''' Creates an excel xmlmap result
        ''' </summary>
        ''' <param name="o"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(o)
            ' Stamps the shared Id onto the new result so it can be recognised as this type.
            res.TypeId = Id
            Return res
        End Function

        ''' <summary>
        ''' Checks if the given object is of type xmlmap. If true, this method returns true.
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Reference result type for a namespaces collection. Unlike the maps and schemas collections,
    ''' it declares no default member here.
    ''' </summary>
    <Export(GetType(cyrevan.script.common.IResultType))>
    Public Class ExcelXmlNamespacesType
        Inherits AbstractExcelResultType

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id As String
            Get
                Return "excel.xmlnamespaces"
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XmlNamespaces"
            End Get
        End Property

        ''' <summary>
        ''' Creates an excel xmlnamespaces result
        ''' </summary>
        ''' <param name="o"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(o)
            ' Stamps the shared Id onto the new result so it can be recognised as this type.
            res.TypeId = Id
            Return res
        End Function

        ''' <summary>
        ''' Checks if the given object is of type xmlnamespaces. If true, this method returns true.
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Reference result type for a single namespace, registered through the IResultType export.
    ''' </summary>
    <Export(GetType(cyrevan.script.common.IResultType))>
    Public Class ExcelXmlNamespaceType
        Inherits AbstractExcelResultType

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id As String
            Get
                Return "excel.xmlnamespace"
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XmlNamespace"
            End Get
        End Property

        ''' <summary>
        ''' Creates an excel xmlnamespace result
        ''' </summary>
        ''' <param name="o"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(o)
            ' Stamps the shared Id onto the new result so it can be recognised as this type.
            res.TypeId = Id
            Return res
        End Function

        ''' <summary>
        ''' Checks if the given object is of type xmlnamespace. If true, this method returns true.
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Collection result type. It pairs a default member with the element type that member yields,
    ''' the same way the maps collection does.
    ''' </summary>
    <Export(GetType(cyrevan.script.common.IResultType))>
    Public Class ExcelXmlSchemasType
        Inherits AbstractExcelResultType

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id As String
            Get
                Return "excel.xmlschemas"
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XmlSchemas"
            End Get
        End Property

        Public Overrides ReadOnly Property DefaultMember As String
            Get
                ' Same member name as the maps collection. Results reached through it are typed by
                ' DefaultMemberType below.
                Return "excel.item"
            End Get
        End Property

        Public Overrides ReadOnly Property DefaultMemberType As String
            Get
                ' Uses the element type's shared Id instead of repeating "excel.xmlschema", so a
                ' rename of that Id carries over here.
                Return ExcelXmlSchemaType.Id
            End Get
        End Property

        ''' <summary>
        ''' Creates an excel xmlschemas result
        ''' </summary>
        ''' <param name="o"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(o)
            ' Stamps the collection Id. The elements reached through the default member are typed
            ' separately as ExcelXmlSchemaType.Id.
            res.TypeId = Id
            Return res
        End Function

        ''' <summary>
        ''' Checks if the given object is of type xmlschemas. If true, this method returns true.
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Element type for the schemas collection. Its Id is the DefaultMemberType of
    ''' ExcelXmlSchemasType.
    ''' </summary>
    <Export(GetType(cyrevan.script.common.IResultType))>
    Public Class ExcelXmlSchemaType
        Inherits AbstractExcelResultType

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id As String
            Get
                ' Referenced by ExcelXmlSchemasType.DefaultMemberType, so changing it also changes
                ' what that collection's default member reports.
                Return "excel.xmlschema"
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XmlSchema"
            End Get
        End Property

        ''' <summary>
        ''' Creates an excel xmlschema result
        ''' </summary>
        ''' <param name="o"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(o)
            ' Stamps the shared Id onto the new result so it can be recognised as this type.
            res.TypeId = Id
            Return res
        End Function

        ''' <summary>
        ''' Checks if the given object is of type xmlschema. If true, this method returns true.
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Reference result type, registered through the IResultType export.
    ''' </summary>
    <Export(GetType(cyrevan.script.common.IResultType))>
    Public Class ExcelXPathType
        Inherits AbstractExcelResultType

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id As String
            Get
                Return "excel.xpath"
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XPath"
            End Get
        End Property

        ''' <summary>
        ''' Creates an excel xpath result
        ''' </summary>
        ''' <param name="o"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(o)
            ' Stamps the shared Id onto the new result so it can be recognised as this type.
            res.TypeId = Id
            Return res
        End Function

        ''' <summary>
        ''' Checks if the given object is of type xpath. If true, this method returns true.
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

End Namespace
