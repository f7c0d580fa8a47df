''' <summary>
''' Holds the fixed texts the terminal program uses: the product name and version, short keyword
''' strings, window titles, menu and button captions, message-box texts, padded display lines,
''' measurement labels and configuration labels. Every member except IniVerzeichnis is a Const, so
''' it is a compile-time value reached through the class name without creating an instance. Many
''' texts are fragments rather than whole messages: some begin or end with line breaks, and some end
''' in an open phrase with a trailing space, so that further text can be appended to them. Several
''' constants hold the same value as another one but stay separate, so changing one leaves the other
''' unchanged.
''' </summary>
Friend Class textKonstante
    'Konstante für die variablen Texte in Menüs, etc.
    Friend Const PRODUKTnAME As String = "PELSARIA Terminal"
    ''' <summary>
    ''' PRODUKTvERSION is part of the IniVerzeichnis path, so a new version value produces a
    ''' different settings folder from the one earlier versions built.
    ''' </summary>
    Friend Const PRODUKTvERSION As String = "586.1.0"
    ''' <summary>
    ''' Unlike the constants around it, this is an instance field. It is evaluated anew for
    ''' every instance of textKonstante and can only be reached through one. The path is the
    ''' per-user roaming ApplicationData folder, then a vendor folder, then PRODUKTnAME, a space
    ''' and PRODUKTvERSION, e.g. "...\PELSARIA Terminal 586.1.0". No trailing backslash is added.
    ''' </summary>
    Friend IniVerzeichnis As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\brivevia.de" & "\" & PRODUKTnAME & " " & PRODUKTvERSION
    ''' <summary>
    ''' Holds only a file name with no folder part.
    ''' </summary>
    Friend Const INIdATEI As String = "UserData.ini"

    Friend Const LOGO As String = "PELSARIA"

    ''' <summary>
    ''' Holds a .NET culture name, in the form accepted by CultureInfo; under en-US a point is the
    ''' decimal separator.
    ''' </summary>
    Friend Const KULTUR As String = "en-US"

    Friend Const TERMINAL As String = "TERMINAL"
    Friend Const KONFIGURATION As String = "configuration"
    Friend Const LOGGER As String = "logger"
    Friend Const PORT As String = "port"
    Friend Const BAUDRATE As String = "baudrate"
    Friend Const ADRESSE As String = "adress"

    ''' <summary>
    ''' This label and the next end with a colon, so a value is expected to follow them on the same
    ''' line.
    ''' </summary>
    Friend Const NEXTlOGiN As String = "next log in:"
    Friend Const LASTlOG As String = "last log:"
    Friend Const INTERVALL As String = "intervall"

    Friend Const FORMtEXT As String = "PELSARIA-586 Calibration Table"
    Friend Const TABELLE As String = "table"
    Friend Const NAME As String = "name"

    Friend Const TABaUSLESEN As String = "read out table"
    Friend Const TABeINSPIELEN As String = "write in table"
    Friend Const TABlADEN As String = "load table"
    Friend Const TABsPEICHERN As String = "save table"

    Friend Const KONFIGfORMtEXT As String = "PELSARIA-586 Configuration"
    Friend Const KONFIGdEVICE As String = "configuration device"
    Friend Const KONFIGfILE As String = "configuration from file"

    Friend Const KONFIGaUSLESEN As String = "read out configuration"
    Friend Const KONFIGeINSPIELEN As String = "upload configuration"
    Friend Const KONFIGlADEN As String = "load configuration"
    Friend Const KONFIGsPEICHERN As String = "save configuration"

    Friend Const cFACTORfORMtEXT As String = "SF-586a variable correction factor"
    ''' <summary>
    ''' Holds the same text as KONFIGdEVICE but is a separate constant, so editing one caption does
    ''' not change the other.
    ''' </summary>
    Friend Const cFACTORdEVICE As String = "configuration device"
    Friend Const cFACTORfILE As String = "VCF table from file"

    ''' <summary>
    ''' This caption and the next end with a space, so any text appended to them directly is kept
    ''' apart from the last word.
    ''' </summary>
    Friend Const cFACTORaUSLESEN As String = "Read out VCF table "
    Friend Const cFACTOReINSPIELEN As String = "Upload VCF table "
    Friend Const cFACTORlADEN As String = "Load VCF table from file"
    Friend Const cFACTORsPEICHERN As String = "Save VCF table to file"

    Friend Const cFACTOReINHEIT As String = "Unit used for factor calculation:"
    Friend Const cFACTORmAXpOSSvALUE As String = "Max. possible value:"
    Friend Const cFACTORnUM As String = "Number of factor(s):"
    ''' <summary>
    ''' These three texts share the prefix "State of VCF:" and differ only in the second line. They
    ''' use a bare vbCr rather than vbCrLf as the line break, so whether two lines appear depends on
    ''' the control that shows them.
    ''' </summary>
    Friend Const cFACTORsTATEuNKNOWN As String = "State of VCF:" & vbCr & "UNKNOWN"
    Friend Const cFACTORsTATEeNABLED As String = "State of VCF:" & vbCr & "ENABLED"
    Friend Const cFACTORsTATEdISABLED As String = "State of VCF:" & vbCr & "DISABLED"
    Friend Const bUeNABLEvCF_enable As String = "VCF enable"
    Friend Const bUeNABLEvCF_disable As String = "VCF disable"

    Friend Const VCFcONTEXTdELETrOW As String = "delete row"
    Friend Const VCFcONTEXTiNSERTrOW As String = "insert new row"
    Friend Const VCFcONTEXTcANGEuNIT As String = "change unit"

    ''' <summary>
    ''' In these menu captions the &amp; marks the next letter as the Windows access key. For
    ''' example, "e&amp;xit program" is shown as "exit program" with the x underlined and can be
    ''' chosen with Alt+X; the &amp; itself is not displayed.
    ''' </summary>
    Friend Const MNUpROGRAMMbEENDEN As String = "e&xit program"
    Friend Const MNUkSTARTEN As String = "&start communikation"
    Friend Const MNUkANHALTEN As String = "sto&p communikation"
    Friend Const MNUtABELLE As String = "&calibration table"
    Friend Const MNUkONFIGURATION As String = "c&onfiguration"
    Friend Const MNUfENSTERzU As String = "&close window"

    ' MesssgeBox-Texte:
    Friend Const LADEfEHLER As String = "Error by loading the last configuration." & _
                                        vbCrLf & "The default-configuration is used."
    Friend Const SPEICHERfEHLER As String = "The configuration could NOT be saved."

    Friend Const MSCOMMfEHLER As String = "MSCOMM32.OCX could NOT created into INI-folder or registering with REGSVR32 failed."
    Friend Const NOcOMpORT As String = "The COM-port can NOT be opened."

    Friend Const NOgERAET As String = "NO device was detected."
    ''' <summary>
    ''' Begins with two CrLf pairs so that, placed after NOgERAET, the question appears after one
    ''' blank line. YESkOMMUNIKATIONfRAGE holds the same value for the YESgERAET case.
    ''' </summary>
    Friend Const NOkOMMUNIKATIONfRAGE As String = vbCrLf & vbCrLf & "Should the communication be started?"
    Friend Const YESgERAET As String = "A device was detected."
    Friend Const YESkOMMUNIKATIONfRAGE As String = vbCrLf & vbCrLf & "Should the communication be started?"
    Friend Const NOkOMMUNIKATION As String = "The communication with the device is stopped."
    Friend Const NObriveViagERAET As String = "No device of the type 586a, 587a, 590 oder 591 was detected."

    ''' <summary>
    ''' Ends with two CrLf pairs, so a reason appended to it starts after a blank line.
    ''' NOtABaUSLESEN, NOtABeINSPIELEN, NOkONFIGaUSLESEN and NOkONFIGeINSPIELEN end the same way.
    ''' </summary>
    Friend Const NOlOGGEN As String = "Logging is NOT possible." & vbCrLf & vbCrLf
    Friend Const SAVElOGfILE As String = "saving Log-Datas"

    Friend Const NOtABaUSLESEN As String = "The calibration table can NOT be read out." & vbCrLf & vbCrLf
    Friend Const NOtABeINSPIELEN As String = "The calibration table can NOT be written in." & vbCrLf & vbCrLf

    Friend Const SAVEcFGfILE As String = "Save Configuration"
    Friend Const OPENcFGfILE As String = "Load Configuration"
    Friend Const CFGlADEfEHLER As String = "Error by loading the configuration files" & vbCrLf & "or the design of the dates is NOT correct."

    ''' <summary>
    ''' Lists the table conditions only as display text. Nothing in this class checks them.
    ''' </summary>
    Friend Const TABbEDINGUNGEN As String = "A valid calibration table must confirm to the following conditions:" & _
                                            vbCrLf & vbCrLf & _
                                            "- have at least 10 rows" & vbCrLf & _
                                            "- starts with the value '0' at the flow" & vbCrLf & _
                                            "- all cells contains entries" & vbCrLf & _
                                            "- the entries are advancing in the values"
    Friend Const SAVEtABfILE As String = "saving calibration table"
    Friend Const OPENtABfILE As String = "loading calibration table"
    Friend Const TABlADEfEHLER As String = "Error by loading the calibration table" & vbCrLf & "or the design of the table is NOT correct."

    Friend Const NewUnitWarning As String = "If you choose a new unit all exisisting entries in VCF table will be deleted."

    Friend Const VCFwRITEbACKeRROR As String = "The brareto signal evaluation unit" & vbCr & _
                                                  "reported an error" & vbCr & _
                                                  "while writing the table." & vbCr & vbCr & _
                                                  "Writing abborted."
    ''' <summary>
    ''' Ends with "The maximum is " and a trailing space, so the number of allowed factors is
    ''' expected to be appended. For example, appending 20 would end the message with "The maximum
    ''' is 20".
    ''' </summary>
    Friend Const VCFtOmANYlINESwARNING As String = "There are more correction factors entered then allowed." & vbCr & _
                                                  "You should remove these entrys exceeding the maximum." & vbCr & _
                                                  "If you write this factors into a evaluation unit, only the first values up to the maximum are transfered." & vbCr & vbCr & _
                                                  "The maximum is "
    Friend Const VCFvALUEoVERmAXwARNING As String = "You'r entered values above the max. possible value !" & vbCr & _
                                                  "If you write this factors into evaluation unit they'll ignored."
    Friend Const FENSTERzU As String = "Closing the window is only possible" & vbCrLf & "after ending of operation."
    Friend Const ENDE As String = "Want to exit the program?"

    ' Textausgaben-Konstanten
    Friend Const NOdATEN1 As String = "                "
    Friend Const NOdATEN2 As String = "                "
    Friend Const NOdATEN3 As String = "     no data    "
    Friend Const NOdATEN4 As String = "                "

    ''' <summary>
    ''' Same 16-character layout as the NOdATEN lines, here spread over the second to fourth lines.
    ''' For example, "  the COM-port  " is 2 + 12 + 2 characters.
    ''' </summary>
    Friend Const NOcOMpORT1 As String = "                "
    Friend Const NOcOMpORT2 As String = "  the COM-port  "
    Friend Const NOcOMpORT3 As String = "   can not be   "
    Friend Const NOcOMpORT4 As String = "     opened     "

    Friend Const DATUM As String = "date"

    ''' <summary>
    ''' Most of these labels end with "in" so that a unit text can follow. TEMPERATUR already
    ''' carries its unit inside the label.
    ''' </summary>
    Friend Const NORMsTROM As String = "normvolume flow in"                  ' m3 /h n   normvolume used for all devices except the oil metering PELSARIA-591
    Friend Const NORMmENGE As String = "normvolume in"                      ' m3 n   normvolume used for all devices except the oil metering PELSARIA-591
    Friend Const BETRIEBSsTROM As String = "volume flow in"                 ' m3 /h  Volumen flow
    Friend Const BETRIEBSmENGE As String = "volume in"                      ' m3     volume in
    Friend Const MASSEsTROM As String = "mass flow in"                      ' kg /h  Mass flow, only usage in PELSARIA-590
    Friend Const MASSEmENGE As String = "mass in"                           ' kg     mass in
    Friend Const TEMPERATUR As String = "temperature in degrees C"          ' °C     temperature
    Friend Const GESCHWINDIGKEIT As String = "velocity in"                  ' cm /s  velocity
    Friend Const NOkONFIGaUSLESEN As String = "The device configuration can NOT be read out." & vbCrLf & vbCrLf
    Friend Const NOkONFIGeINSPIELEN As String = "The device configuration can NOT be written in." & vbCrLf & vbCrLf

    ''' <summary>
    ''' Ends with two bare vbCr breaks, so the list of parameters that were not transferred is
    ''' expected to follow after a blank line.
    ''' </summary>
    Friend Const KONFIGaCHTUNG As String = " ATTENTION " & vbCrLf & vbCrLf & "The parameters listed below could't transfered into the device, because there is no dialog defined in the interface spec." & vbCr & _
                                            "Please restore these values using the device internal menue" & vbCr & vbCr

    ''' <summary>
    ''' Holds the trimmed form of the text padded in NOdATEN3.
    ''' </summary>
    Friend Const NOdATEN As String = "no data"
    Friend Const NOeINHEIT As String = "?"
    Friend Const UEBERLAUF As String = "overflow"
    Friend Const SYSTEMfEHLER As String = "system error"
    Friend Const NotExist As String = "not usable"

    Friend Const KONFIGgESPERRT As String = "locked"

    ''' <summary>
    ''' Column headers for the calibration table. The three column-2 variants carry 586, 590 and 591
    ''' in their names and differ in unit: cm/s, cm³/h and µl/h.
    ''' </summary>
    Friend Const kTabSpalte1 As String = "no"
    Friend Const kTabSpalte2_586 As String = "v in norm cm/s"
    Friend Const kTabSpalte2_590 As String = "V in norm cm³/h"
    Friend Const kTabSpalte2_591 As String = "V in µl/h"
    Friend Const kTabSpalte3 As String = "P in µW"

    ''' <summary>
    ''' Holds the same value, "date", as DATUM but is declared separately.
    ''' </summary>
    Friend Const KONFIGdATUM As String = "date"
    Friend Const KONFIGtYP As String = "device"

    Friend Const FIRMwAREnOTmATCH As String = "   * ABORT *" & vbCrLf & vbCrLf & _
                                            "The firmware versions from device and from loaded configuration are NOT compatible." & vbCrLf & _
                                            "Please check, that you loaded the rigth konfig file." & vbCrLf & _
                                            "If your intension is to use these values in a new device , you have to set these values using the device internal setup menue."

    Friend Const KONFIGgERÄTEaDRESSE As String = "address"
    ''' <summary>
    ''' Holds the same value as BAUDRATE but is a separate constant. Editing either one does not
    ''' change the other.
    ''' </summary>
    Friend Const KONFIGbAUDRATE As String = "baudrate"
    Friend Const KONFIGdIA As String = "tube diameter"        ' mm
    Friend Const KONFIGsENSORFLÄCHE As String = "sensor area" ' mm²
    Friend Const KONFIGmITTELwERT As String = "mean value"
    Friend Const KONFIGsPRACHE As String = "language"
    Friend Const KONFIGmEDIUM As String = "medium"
    Friend Const KONFIGmEDIENdICHTE As String = "density"                   ' oder Spannweite
    Friend Const KONFIG_CfACTOR As String = "C-faktor"            ' größte Zahl, von der dann die Prozente verrechnet werden
    Friend Const KONFIGmEDIUMtABnR As String = "Nr. in media table"
    Friend Const KONFIGkOREEKTURfAKTOR As String = "correction factor"
    Friend Const KONFIGaNALGbEREICH As String = "analog range"
    Friend Const KONFIGaNALOGwERT As String = "upper range value"
    ''' <summary>
    ''' These two texts name the two analog output ranges, 0 to 20 mA and 4 to 20 mA, as
    ''' alternatives for the analog range setting.
    ''' </summary>
    Friend Const KONFIGaNALOGnULL As String = "0 to 20 mA"
    Friend Const KONFIGaNALOGvIER As String = "4 to 20 mA"
    Friend Const KONFIGsCHALTKONTAKT As String = "relay"
    Friend Const KONFIGzAELIMP As String = "counting impulse"
    Friend Const KONFIGnULLaBSCHALTUNG As String = "min. qty. suppresion"
    Friend Const KONFIGnULLpUNKT As String = "offset"
    Friend Const KONFIGnORMvOLzAEHLER As String = "norm volume counter"
    Friend Const KONFIGbETRIEBSvOLzAEHLER As String = "operat. volume counter"
    Friend Const KONFIGmASSENzAEHLER As String = "mass flow counter"
    Friend Const KONFIGzAEHLERSTAND As String = "counter values"

    ''' <summary>
    ''' Unit and column names for the correction factor view. The speed, volume flow and mass flow
    ''' texts name the three quantities a factor can refer to.
    ''' </summary>
    Friend Const CfactorInternUnitName As String = "PELSARIA-586"
    Friend Const CfactorRefUnitName As String = "Reference"
    Friend Const CfactorUnitSpeed As String = "velocity"
    Friend Const CfactorUnitVol As String = "volume flow"
    Friend Const CfactorUnitMass As String = "vass flow"
    ''' <summary>
    ''' The bare vbCr splits this header over two lines, "Correction" and "factor", where the
    ''' control shows it that way.
    ''' </summary>
    Friend Const Cfactor As String = "Correction" & vbCr & "factor"

End Class
