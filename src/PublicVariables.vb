' Holds program-wide shared state in public module fields: two fixed path strings, color, font and
' section-height tables, margins, counters and document text. Every form and class reads and
' writes the same copy, so a value set by one caller stays until another caller overwrites it.
' gFJavaHed is the only routine here, and it also sets WQuort each time it runs, so WQuort holds a
' double quote only after at least one call.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Module PublicVariables


  ''' <summary>
  ''' Both constants begin with a backslash, so appending one to a folder path that already ends in
  ''' a separator gives a doubled separator.
  ''' </summary>
  Public Const IDF1 As String = "\SAIMT08.OCX"
  Public Const IDF2 As String = "\SAIMT09.OCX"

  ''' <summary>
  ''' VB upper bounds are inclusive, so this array has 256 entries (0 to 255), defaultColorsList has
  ''' 16 and sectionHeightList has 25.
  ''' </summary>
  Public colorPaletteList(255) As Integer
  Public defaultColorsList(15) As Integer

  Public fontSettingNameList(15) As String
  Public fontSettingHanNameList(15) As String

  Public sectionHeightList(24) As Integer

  ''' <summary>
  ''' This array is declared with no size, so it is Nothing until a ReDim, and indexing it or
  ''' calling UBound on it before then throws.
  ''' </summary>
  Public reportList() As String

  Public lngTopPoj(5) As Integer

  Public RptTopMargin As Integer
  Public RptLeftMargin As Integer

  Public llngDetailSectionRepeatCount As Integer

  ''' <summary>
  ''' The output format, by the index of the Opt radio buttons.
  ''' </summary>
  Public Enum enumFormat
    SVF = 0
  End Enum

  ''' <summary>
  ''' Access's section numbers; the detail section is 0.
  ''' </summary>
  Public Enum enumSection
    Detail = 0
  End Enum


  Public lngSyousaiHi As Integer


  Public svfTextNo As Integer

  Public svfLineNo As Integer

  Public svfBoxNo As Integer


  Public Tai_OK As Boolean

  Public sWinPath As String

  Public WQuort As String
  Public strPxdDoc As String
  Public strJavaDoc As String


  ''' <summary>
  ''' Returns only the opening of a Java servlet source: the package line, the imports, the class
  ''' header, and doGet up to the PrintWriter declaration. The class and method braces are left
  ''' open, so the caller must append the body and both closing braces. For a non-empty argument,
  ''' the code trims it and adds only a semicolon, so the argument must include the package keyword:
  ''' " package a.b " becomes "package a.b;". An argument of spaces alone is not "" and gives a bare
  ''' ";" line.
  ''' </summary>
  Public Function gFJavaHed(Optional ByRef pstrPackage As String = "") As String
    Dim lstrW As String

    WQuort = Chr(34)


    If pstrPackage = "" Then
      lstrW = "package to.msn.wings.chap3;" & vbCrLf
    Else
      lstrW = VB.Trim(pstrPackage) & ";" & vbCrLf
    End If

    lstrW = lstrW & vbCrLf

    lstrW = lstrW & "import java.io.IOException;" & vbCrLf
    lstrW = lstrW & "import java.io.PrintWriter;" & vbCrLf
    lstrW = lstrW & vbCrLf
    lstrW = lstrW & "import java.sql.Connection;" & vbCrLf
    lstrW = lstrW & "import java.sql.PreparedStatement;" & vbCrLf
    lstrW = lstrW & "import java.sql.ResultSet;" & vbCrLf
    lstrW = lstrW & "import java.sql.ResultSetMetaData;" & vbCrLf
    lstrW = lstrW & "import java.sql.SQLException;" & vbCrLf
    lstrW = lstrW & vbCrLf
    lstrW = lstrW & "import javax.naming.Context;" & vbCrLf
    lstrW = lstrW & "import javax.naming.InitialContext;" & vbCrLf
    lstrW = lstrW & "import javax.naming.NamingException;" & vbCrLf
    lstrW = lstrW & "import javax.servlet.ServletException;" & vbCrLf
    lstrW = lstrW & "import javax.servlet.http.HttpServlet;" & vbCrLf
    lstrW = lstrW & "import javax.servlet.http.HttpServletRequest;" & vbCrLf
    lstrW = lstrW & "import javax.servlet.http.HttpServletResponse;" & vbCrLf
    lstrW = lstrW & "import javax.sql.DataSource;" & vbCrLf
    lstrW = lstrW & "import javax.xml.stream.FactoryConfigurationError;" & vbCrLf
    lstrW = lstrW & "import javax.xml.stream.XMLOutputFactory;" & vbCrLf
    lstrW = lstrW & "import javax.xml.stream.XMLStreamException;" & vbCrLf
    lstrW = lstrW & "import javax.xml.stream.XMLStreamWriter;" & vbCrLf
    lstrW = lstrW & vbCrLf

    lstrW = lstrW & "public class prnttest2 extends HttpServlet {" & vbCrLf
    lstrW = lstrW & "    protected void doGet(HttpServletRequest request, HttpServletResponse response)" & vbCrLf
    lstrW = lstrW & "        throws ServletException, IOException {" & vbCrLf
    lstrW = lstrW & "        response.setContentType(" & WQuort & "application/pxd; charset=shift-jis" & WQuort & ");" & vbCrLf
    lstrW = lstrW & "        response.setHeader(" & WQuort & "Content-Disposition" & WQuort & "," & WQuort & "inline;filename=test.pxd" & WQuort & ");" & vbCrLf
    lstrW = lstrW & vbCrLf
    lstrW = lstrW & "            PrintWriter out = response.getWriter();" & vbCrLf


    gFJavaHed = lstrW
  End Function

End Module
