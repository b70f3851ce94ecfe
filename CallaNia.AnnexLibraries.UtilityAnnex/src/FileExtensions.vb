''' <summary>
''' Holds file-name extensions as public string constants, each lowercase with its leading dot, so
''' callers can build or test paths without repeating literals. The constants come in two sets over
''' the same values: short names taken from the extension itself, then descriptive names, which add
''' two extensions the short set lacks. Nothing is computed or stored at run time, since every
''' member is a compile-time constant.
''' </summary>
Public Class FileExtensions

#Region " Fields"

  ''' <summary>
  ''' Values keep the dot, so joining a base name needs no separator: "part" &amp; Txt gives
  ''' "part.txt". Because every value is lowercase, matching a name such as ".PDF" against Pdf needs
  ''' a case-insensitive comparison.
  ''' </summary>
  Public Const Asc As String = ".asc"

  Public Const Bmp As String = ".bmp"

  Public Const Cab As String = ".cab"

  Public Const Chm As String = ".chm"

  Public Const Csv As String = ".csv"

  Public Const Doc As String = ".doc"

  Public Const Docx As String = ".docx"

  Public Const Docm As String = ".docm"

  Public Const Dll As String = ".dll"

  Public Const Dxf As String = ".dxf"

  Public Const Dwg As String = ".dwg"

  Public Const Ect As String = ".ect"

  Public Const Emp As String = ".emp"

  Public Const Ems As String = ".ems"

  Public Const Err As String = ".err"

  Public Const Esp As String = ".esp"

  Public Const Esprit As String = ".esprit"

  Public Const Est As String = ".est"

  Public Const Etl As String = ".etl"

  Public Const Exe As String = ".exe"

  Public Const Igs As String = ".igs"

  Public Const Lst As String = ".lst"

  Public Const Pdf As String = ".pdf"

  Public Const Prc As String = ".prc"

  Public Const Pst As String = ".pst"

  Public Const Sat As String = ".sat"

  Public Const Stl As String = ".stl"

  Public Const Txt As String = ".txt"

  Public Const Vb As String = ".vb"

  Public Const X_b As String = ".x_b"

  Public Const X_t As String = ".x_t"

  Public Const Xls As String = ".xls"

  Public Const Xlsx As String = ".xlsx"

  Public Const Xlsm As String = ".xlsm"

  Public Const Xml As String = ".xml"

  Public Const Zip As String = ".zip"

  ''' <summary>
  ''' The descriptive aliases start here. Each is its own literal and equals a short-name constant
  ''' above; for example, AcisFile and Sat are both ".sat". Editing one of them does not change its
  ''' twin.
  ''' </summary>
  Public Const AcisFile As String = ".sat"

  Public Const AutodeskDataExchange As String = ".dxf"

  Public Const AutodeskDrawing As String = ".dwg"

  Public Const Bitmap As String = ".bmp"

  Public Const CabinetArchive As String = ".cab"

  Public Const CommaSeparated As String = ".csv"

  Public Const CompiledHelp As String = ".chm"

  Public Const EspritCLFileListing As String = ".lst"

  Public Const EspritCustomToolGeometry As String = ".ect"

  Public Const EspritMachineSetup As String = ".ems"

  Public Const EspritMergePackage As String = ".emp"

  Public Const EspritPartFile As String = ".esp"

  Public Const EspritTNGPartFile As String = ".esprit"

  Public Const EspritPostProcessorCompiled As String = ".pst"

  Public Const EspritPostProcessorSource As String = ".asc"

  Public Const EspritPostCompilerErrorList As String = ".err"

  Public Const EspritProcess As String = ".prc"

  Public Const EspritTemplate As String = ".est"

  Public Const EspritToolLibrary As String = ".etl"

  Public Const ExcelWorkbook As String = ".xls"

  Public Const ExcelWorkbookX As String = ".xlsx"

  Public Const ExcelWorkbookXMacroEnabled As String = ".xlsm"

  Public Const ExecutableProgram As String = ".exe"

  Public Const IgesFile As String = ".igs"

  Public Const ParasolidBinary As String = ".x_b"

  Public Const ParasolidText As String = ".x_t"

  ''' <summary>
  ''' RhinoFile and StepFile have no short-name counterpart, and StepFile has four letters after the
  ''' dot.
  ''' </summary>
  Public Const RhinoFile As String = ".3dm"

  Public Const StepFile As String = ".step"

  Public Const StereoLithography As String = ".stl"

  Public Const TextFile As String = ".txt"

  Public Const VisualBasicFile As String = ".vb"

  Public Const WordDocument As String = ".doc"

  Public Const WordDocumentX As String = ".docx"

  Public Const WordDocumentXMacroEnabled As String = ".docm"

  Public Const ZipFile As String = ".zip"

#End Region

End Class
