' Builds each screen of a terminal demo as a markup document and sends it over connection
' hConnect. Every page method starts from an empty string and passes it to the shared
' ScriptGenerator sg, beginning with StartDocText, then title, text, list, image and skip-line
' calls, and ending with EndDocText. The result is encoded as UTF-16 bytes and handed to
' ImportSDK.SendSTermData. Page content comes from the constants declared beside each method and
' from what the caller puts in PageInfo: code page, image path, menu index and the param entries.
' The class keeps no page state between calls apart from sg, so the caller chooses which page
' follows which, for the stock-taking flow (AP1) and the patient-care flow (AP2).
Imports System.Text

Public Class CreatePage

#Region "CONSTEXPRT VARABLE DEFINES"

    Public Const MaxSize As Integer = 8192
    ''' <summary>
    ''' Colours are "#RRGGBB" hex strings.
    ''' </summary>
    Public Const ColorGray As String = "#3C3C3C"
    Public Const ColorWhite As String = "#FFFFFF"
    Public Const ColorBlack As String = "#000000"
    Public Const ColorBlue As String = "#008AFF"
    Public Const ColorCyan As String = "#008080"
    Public Const ColorGreen As String = "#008000"
    Public Const ColorLightBlue As String = "#00FFFF"
    Public Const ColorYellow As String = "#FFFF00"
    Public Const ColorOrange As String = "#FF8000"
    Public Const ColorRed As String = "#FF0000"
    Public Const ColorRose As String = "#FF00FF"

    Public Const CodePageEnglish As String = "437"
    Public Const CodePageChinese As String = "936"

    ''' <summary>
    ''' Every page passes either KeyMaskNS or Nothing as the key-mask argument of StartDocText.
    ''' </summary>
    Public Const KeyMaskNS As String = "NS"
    Public Const KeyMaskN As String = "N"
    Public Const KeyMaskS As String = "S"

    ''' <summary>
    ''' Labels for the last two arguments of StartDocText. Pages pass Nothing in a slot where they
    ''' want no label there.
    ''' </summary>
    Public Const FooterOK As String = "OK"
    Public Const FooterSelect As String = "Select"
    Public Const FooterCancel As String = "Cancel"
    Public Const FooterBack As String = "Back"
    Public Const FooterContinue As String = "Continue"
    Public Const FooterYes As String = "Yes"
    Public Const FooterCorrect As String = "Correct"
    Public Const FooterIncorrect As String = "Incorrect"
    Public Const FooterNO As String = "No"
    Public Const FooterSave As String = "Save"
    Public Const PRESS_ANY_KEY As String = "Press any key..."

    ''' <summary>
    ''' Integer alignment codes given as the last argument of TextTitle, and every title in this
    ''' class uses Center. Images take the string code ImageAlignment instead, so the two kinds of
    ''' alignment are not interchangeable.
    ''' </summary>
    Public Const Left As Integer = 0
    Public Const Center As Integer = 1
    Public Const Right As Integer = 2

#End Region

    Public Const hConnect As Integer = 0 'default connection id
    ''' <summary>
    ''' script generator 
    ''' </summary>
    ''' <remarks></remarks>
    Public sg As ScriptGenerator

    ''' <summary>
    ''' Creates the single generator that every page method of this instance goes through. Because
    ''' sg is a public field, replacing it changes how all later pages are built.
    ''' </summary>
    Public Sub New()
        Me.sg = New ScriptGenerator
    End Sub

#Region "Pre-defined Page"

#Region "Common Pages"
    ''' <summary>
    ''' Shows welcome.bmp at 150 by 80 between two three-line gaps, then the press-any-key prompt in
    ''' green, with KeyMaskNS and no footer labels. The file name is joined straight onto
    ''' PageInfo.imagepath with no separator added, so imagepath must already end in one.
    ''' </summary>
    Public Sub CreatePage_Welcome(ByRef PageInfo As StermApp.PageInfo)

        Dim itemp As Integer, strActiveApp As String

        ' Every page starts from an empty string. The generator calls each receive it in turn, and
        ' whatever text they leave in it after EndDocText is what gets encoded and sent.
        strActiveApp = ""
        sg.StartDocText(strActiveApp, ColorBlack, ColorWhite, PageInfo.Codepage, KeyMaskNS, Nothing, Nothing)
        sg.TextSkipLines(strActiveApp, 3)
        sg.Image(strActiveApp, "150", "80", ImageAlignment, PageInfo.imagepath + "welcome.bmp")
        sg.TextSkipLines(strActiveApp, 3)
        sg.Text(strActiveApp, Nothing, ColorGreen, Nothing, PRESS_ANY_KEY)

        sg.EndDocText(strActiveApp)
        ' Encoding.Unicode is UTF-16 little-endian, two bytes per character, so the length passed
        ' on is a byte count: a 100-character document gives 200 bytes.
        Dim arrDocData As Byte() = Encoding.Unicode.GetBytes(strActiveApp)

        itemp = ImportSDK.SendSTermData(hConnect, arrDocData, arrDocData.Length)

    End Sub

    Public Const AP1_PAGE0_TL1 As String = ""
    Public Const AP1_PAGE0_TL2 As String = ""
    Public Const AP1_PAGE0_TL3 As String = ""

    Public Const AP1_PAGE0_Title0 As String = "Menu"

    Public Const AP1_PAGE0_TLC1 As String = "1.Inventory"
    Public Const AP1_PAGE0_TLC2 As String = "2.Patient Care"

    ''' <summary>
    ''' Draws the two-entry main menu with Select as the first footer label. The chosen entry is
    ''' drawn in yellow and the other in white.
    ''' </summary>
    Public Sub CreatePage_Menu(ByRef PageInfo As StermApp.PageInfo)
        Dim strActiveApp As String, itemp As Integer
        Dim arrDocData As Byte()

        strActiveApp = ""
        sg.StartDocText(strActiveApp, ColorBlack, ColorWhite, PageInfo.Codepage, KeyMaskNS, FooterSelect, Nothing)

        sg.TextTitle(strActiveApp, ColorBlue, ColorWhite, PageInfo.Codepage, AP1_PAGE0_Title0, Center)
        sg.TextSkipLines(strActiveApp, 1)

        ' PageInfo.index is treated as 1-based. Index 1 gives Case 0 and highlights Inventory;
        ' index 2 gives Case 1 and highlights Patient Care. Any other value matches no case, so
        ' the page shows only the title and one skipped line.
        Select Case PageInfo.index - 1
            Case 0
                sg.Text(strActiveApp, Nothing, ColorYellow, Nothing, AP1_PAGE0_TLC1)
                sg.TextSkipLines(strActiveApp, 1)
                sg.Text(strActiveApp, Nothing, ColorWhite, Nothing, AP1_PAGE0_TLC2)
            Case 1
                sg.Text(strActiveApp, Nothing, ColorWhite, Nothing, AP1_PAGE0_TLC1)
                sg.TextSkipLines(strActiveApp, 1)
                sg.Text(strActiveApp, Nothing, ColorYellow, Nothing, AP1_PAGE0_TLC2)
        End Select

        sg.EndDocText(strActiveApp)
        arrDocData = Encoding.Unicode.GetBytes(strActiveApp)

        itemp = ImportSDK.SendSTermData(hConnect, arrDocData, arrDocData.Length)

    End Sub

    'Inventory. page1
    Public Const AP1_PAGE1_TITLE As String = "Stock Taking"
    Public Const AP1_PAGE1_TEXT As String = "Scan Product NO."

    ''' <summary>
    ''' Placeholder text shown under a prompt on pages that wait for a scan or a typed value. The
    ''' image size and alignment constants below are strings, because they go straight into the
    ''' generated document.
    ''' </summary>
    Public Const AP1_WaitInput_TEXT = "..."
    Public Const ImageWidth = "130"
    Public Const ImageHeight = "130"
    Public Const ImageAlignment = "C"

    ''' <summary>
    ''' First stock-taking screen, asking for a product scan. Like AP1_Page3, AP2_Page1 and
    ''' AP2_Page4_5, it passes Nothing as the key mask and carries only the second footer label.
    ''' </summary>
    Public Sub CreatePage_AP1_Page1(ByRef PageInfo As StermApp.PageInfo)
        Dim strActiveApp As String, itemp As Integer
        Dim arrDocData As Byte()

        strActiveApp = ""
        sg.StartDocText(strActiveApp, ColorBlack, ColorWhite, PageInfo.Codepage, Nothing, Nothing, FooterBack)

        sg.TextTitle(strActiveApp, ColorBlue, ColorWhite, PageInfo.Codepage, AP1_PAGE1_TITLE, Center)
        sg.TextSkipLines(strActiveApp, 1)
        sg.Text(strActiveApp, Nothing, ColorYellow, Nothing, AP1_PAGE1_TEXT)
        sg.TextSkipLines(strActiveApp, 1)

        sg.Text(strActiveApp, Nothing, ColorYellow, Nothing, AP1_WaitInput_TEXT)

        sg.EndDocText(strActiveApp)
        arrDocData = Encoding.Unicode.GetBytes(strActiveApp)
        itemp = ImportSDK.SendSTermData(hConnect, arrDocData, arrDocData.Length)

    End Sub

    Public Const AP1_PAGE2_TITLE As String = "Item Details"
    Public Const AP1_PAGE2_TL1 As String = "P:"
    Public Const AP1_PAGE2_TL2 As String = "D:"
    Public Const AP1_PAGE2_TL3 As String = "L:"
    Public Const AP1_PAGE2_TEXT As String = "Input Quantity"

    Public Const AP1_PAGE2_1_TEXT As String = "Data not found!"

    ''' <summary>
    ''' Not-found screen for stock taking. It reuses the Stock Taking title, shows the scanned value
    ''' from param(0) in blue and puts AP1_PAGE2_1_TEXT directly after it with no skipped line. Five
    ''' blank lines then push the press-any-key prompt down. AP2_Page3 builds the same screen but
    ''' with a blank line between the value and the message.
    ''' </summary>
    Public Sub CreatePage_AP1_Page2(ByRef PageInfo As StermApp.PageInfo)
        Dim strActiveApp As String, itemp As Integer
        Dim arrDocData As Byte()

        strActiveApp = ""
        sg.StartDocText(strActiveApp, ColorBlack, ColorWhite, PageInfo.Codepage, KeyMaskNS, Nothing, Nothing)

        sg.TextTitle(strActiveApp, ColorBlue, ColorWhite, PageInfo.Codepage, AP1_PAGE1_TITLE, Center)
        sg.TextSkipLines(strActiveApp, 1)
        sg.Text(strActiveApp, Nothing, ColorBlue, Nothing, PageInfo.param(0))

        sg.Text(strActiveApp, Nothing, ColorYellow, Nothing, AP1_PAGE2_1_TEXT)

        sg.TextSkipLines(strActiveApp, 5)

        sg.Text(strActiveApp, Nothing, ColorGreen, Nothing, PRESS_ANY_KEY)

        sg.EndDocText(strActiveApp)
        arrDocData = Encoding.Unicode.GetBytes(strActiveApp)
        itemp = ImportSDK.SendSTermData(hConnect, arrDocData, arrDocData.Length)

    End Sub

    ''' <summary>
    ''' Item details with a quantity prompt. The P:, D: and L: rows pair cyan labels with white
    ''' values from param(0), param(1) and param(2), so param needs at least three entries. Cancel
    ''' is the only footer label.
    ''' </summary>
    Public Sub CreatePage_AP1_Page3(ByRef PageInfo As StermApp.PageInfo)
        Dim strActiveApp As String, itemp As Integer
        Dim arrDocData As Byte()

        strActiveApp = ""
        sg.StartDocText(strActiveApp, ColorBlack, ColorWhite, PageInfo.Codepage, Nothing, Nothing, FooterCancel)

        sg.TextTitle(strActiveApp, ColorBlue, ColorWhite, PageInfo.Codepage, AP1_PAGE2_TITLE, Center)

        sg.TextSkipLines(strActiveApp, 1)

        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, AP1_PAGE2_TL1, Nothing, ColorWhite, Nothing, PageInfo.param(0))
        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, AP1_PAGE2_TL2, Nothing, ColorWhite, Nothing, PageInfo.param(1))
        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, AP1_PAGE2_TL3, Nothing, ColorWhite, Nothing, PageInfo.param(2))


        sg.TextSkipLines(strActiveApp, 2)

        sg.Text(strActiveApp, Nothing, ColorYellow, Nothing, AP1_PAGE2_TEXT)

        sg.Text(strActiveApp, Nothing, ColorYellow, Nothing, AP1_WaitInput_TEXT)

        sg.EndDocText(strActiveApp)
        arrDocData = Encoding.Unicode.GetBytes(strActiveApp)
        itemp = ImportSDK.SendSTermData(hConnect, arrDocData, arrDocData.Length)


    End Sub

    ''' <summary>
    ''' Shows the same three detail rows as AP1_Page3 but with no prompt, and carries Correct and
    ''' Incorrect labels with KeyMaskNS so the user can confirm or reject the item.
    ''' </summary>
    Public Sub CreatePage_AP1_Page3_1(ByRef PageInfo As StermApp.PageInfo)

        Dim strActiveApp As String, itemp As Integer
        Dim arrDocData As Byte()

        strActiveApp = ""
        sg.StartDocText(strActiveApp, ColorBlack, ColorWhite, PageInfo.Codepage, KeyMaskNS, FooterCorrect, FooterIncorrect)

        sg.TextTitle(strActiveApp, ColorBlue, ColorWhite, PageInfo.Codepage, AP1_PAGE2_TITLE, Center)

        sg.TextSkipLines(strActiveApp, 1)

        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, AP1_PAGE2_TL1, Nothing, ColorWhite, Nothing, PageInfo.param(0))
        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, AP1_PAGE2_TL2, Nothing, ColorWhite, Nothing, PageInfo.param(1))
        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, AP1_PAGE2_TL3, Nothing, ColorWhite, Nothing, PageInfo.param(2))


        sg.TextSkipLines(strActiveApp, 2)


        sg.EndDocText(strActiveApp)
        arrDocData = Encoding.Unicode.GetBytes(strActiveApp)
        itemp = ImportSDK.SendSTermData(hConnect, arrDocData, arrDocData.Length)

    End Sub

    Public Const AP1_PAGE3_TL4 As String = "Q:"
    Public Const AP1_PAGE3_TEXT As String = "Record Saved!"

    ''' <summary>
    ''' Review screen before saving. It repeats the three detail rows, then the quantity prompt,
    ''' then a Q: row holding param(3), so param(0) through param(3) must all be present. Save and
    ''' Cancel are the footer labels.
    ''' </summary>
    Public Sub CreatePage_AP1_Page4(ByRef PageInfo As StermApp.PageInfo)

        Dim strActiveApp As String, itemp As Integer
        Dim arrDocData As Byte()

        strActiveApp = ""
        sg.StartDocText(strActiveApp, ColorBlack, ColorWhite, PageInfo.Codepage, KeyMaskNS, FooterSave, FooterCancel)

        sg.TextTitle(strActiveApp, ColorBlue, ColorWhite, PageInfo.Codepage, AP1_PAGE2_TITLE, Center)

        sg.TextSkipLines(strActiveApp, 1)

        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, AP1_PAGE2_TL1, Nothing, ColorWhite, Nothing, PageInfo.param(0))
        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, AP1_PAGE2_TL2, Nothing, ColorWhite, Nothing, PageInfo.param(1))
        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, AP1_PAGE2_TL3, Nothing, ColorWhite, Nothing, PageInfo.param(2))


        sg.TextSkipLines(strActiveApp, 2)

        sg.Text(strActiveApp, Nothing, ColorYellow, Nothing, AP1_PAGE2_TEXT)


        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, AP1_PAGE3_TL4, Nothing, ColorWhite, Nothing, PageInfo.param(3))

        sg.EndDocText(strActiveApp)
        arrDocData = Encoding.Unicode.GetBytes(strActiveApp)
        itemp = ImportSDK.SendSTermData(hConnect, arrDocData, arrDocData.Length)

    End Sub

    ''' <summary>
    ''' Lists all four rows, including Q: from param(3), then one blank line and Record Saved!, with
    ''' OK and Cancel as labels.
    ''' </summary>
    Public Sub CreatePage_AP1_Page5(ByRef PageInfo As StermApp.PageInfo)
        'this is save successful page

        Dim strActiveApp As String, itemp As Integer

        Dim arrDocData As Byte()

        strActiveApp = ""
        sg.StartDocText(strActiveApp, ColorBlack, ColorWhite, PageInfo.Codepage, KeyMaskNS, FooterOK, FooterCancel)


        sg.TextTitle(strActiveApp, ColorBlue, ColorWhite, PageInfo.Codepage, AP1_PAGE2_TITLE, Center)
        sg.TextSkipLines(strActiveApp, 1)

        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, AP1_PAGE2_TL1, Nothing, ColorWhite, Nothing, PageInfo.param(0))
        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, AP1_PAGE2_TL2, Nothing, ColorWhite, Nothing, PageInfo.param(1))
        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, AP1_PAGE2_TL3, Nothing, ColorWhite, Nothing, PageInfo.param(2))


        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, AP1_PAGE3_TL4, Nothing, ColorWhite, Nothing, PageInfo.param(3))
        sg.TextSkipLines(strActiveApp, 1)
        sg.Text(strActiveApp, Nothing, ColorYellow, Nothing, AP1_PAGE3_TEXT)


        sg.EndDocText(strActiveApp)
        arrDocData = Encoding.Unicode.GetBytes(strActiveApp)
        itemp = ImportSDK.SendSTermData(hConnect, arrDocData, arrDocData.Length)


    End Sub




    ''''' '''''''''''''''''''<TRIAGE PAGES>''''''''''''''''''''''''

#Region " Page: Triage "

    Public Const TEXTCONTENT As String = "Patient Care"

    Public Const TEXTCONTENT_1 As String = "Scan Patient ID"
    Public Const TEXTCONTENT_2 As String = "Patient Info"

    Public Const TEXTCONTENT_3 As String = "Correct?"
    Public Const TEXTCONTENT_4 As String = "Treatment"
    Public Const TEXTCONTENT_5 As String = "Record Saved!"
    Public Const TEXTCONTENT_6 As String = "Scan Nurse ID:"

    ''' <summary>
    ''' The labels are padded with trailing spaces to the five characters of "Name:", for example
    ''' "ID:  " and "Sex: ".
    ''' </summary>
    Public Const TEXT_LIST_1_1 As String = "ID:  "
    Public Const TEXT_LIST_1_2 As String = "Name:"
    Public Const TEXT_LIST_1_3 As String = "Sex: "
    Public Const TEXT_LIST_1_4 As String = "Bed: "
    Public Const TEXT_LIST_2_1 As String = "1."
    Public Const TEXT_LIST_2_2 As String = "2."
    Public Const TEXT_LIST_2_3 As String = "3."
    Public Const TEXT_LIST_2_4 As String = "4."
    Public Const TEXT_LIST_2_5 As String = "5."

#Region "Scan Patient Tag"

    ''' <summary>
    ''' Opens the patient-care flow with a Scan Patient ID prompt and the waiting placeholder. Back
    ''' is the only label.
    ''' </summary>
    Public Sub CreatePage_AP2_Page1(ByRef PageInfo As StermApp.PageInfo)
        Dim strActiveApp As String, itemp As Integer
        Dim arrDocData As Byte()
        strActiveApp = ""

        sg.StartDocText(strActiveApp, ColorBlack, ColorWhite, PageInfo.Codepage, Nothing, Nothing, FooterBack)

        sg.TextTitle(strActiveApp, ColorBlue, ColorWhite, PageInfo.Codepage, TEXTCONTENT, Center)
        sg.TextSkipLines(strActiveApp, 1)

        sg.Text(strActiveApp, Nothing, ColorYellow, Nothing, TEXTCONTENT_1)
        sg.Text(strActiveApp, Nothing, ColorYellow, Nothing, AP1_WaitInput_TEXT)

        sg.EndDocText(strActiveApp)
        arrDocData = Encoding.Unicode.GetBytes(strActiveApp)
        itemp = ImportSDK.SendSTermData(hConnect, arrDocData, arrDocData.Length)


    End Sub

    ''' <summary>
    ''' Patient confirmation screen. A 130 by 130 photo, centred, is read from imagepath joined with
    ''' the file name in param(4). The ID, name, sex and bed rows come from param(0) to param(3).
    ''' Correct and Incorrect are the labels.
    ''' </summary>
    Public Sub CreatePage_AP2_Page2(ByRef PageInfo As StermApp.PageInfo)
        Dim strActiveApp As String, itemp As Integer
        Dim arrDocData As Byte()
        strActiveApp = ""

        sg.StartDocText(strActiveApp, ColorBlack, ColorWhite, PageInfo.Codepage, KeyMaskNS, FooterCorrect, FooterIncorrect)

        sg.TextTitle(strActiveApp, ColorBlue, ColorWhite, PageInfo.Codepage, TEXTCONTENT_2, Center)

        sg.Image(strActiveApp, ImageWidth, ImageHeight, ImageAlignment, PageInfo.imagepath + PageInfo.param(4))

        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, TEXT_LIST_1_1, Nothing, ColorWhite, Nothing, PageInfo.param(0))
        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, TEXT_LIST_1_2, Nothing, ColorWhite, Nothing, PageInfo.param(1))
        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, TEXT_LIST_1_3, Nothing, ColorWhite, Nothing, PageInfo.param(2))
        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, TEXT_LIST_1_4, Nothing, ColorWhite, Nothing, PageInfo.param(3))

        sg.TextSkipLines(strActiveApp, 1)

        sg.EndDocText(strActiveApp)

        arrDocData = Encoding.Unicode.GetBytes(strActiveApp)
        itemp = ImportSDK.SendSTermData(hConnect, arrDocData, arrDocData.Length)


    End Sub

    ''' <summary>
    ''' Not-found screen for a patient scan under the Patient Info title. The scanned value from
    ''' param(0) is separated from the message by one blank line, then five blank lines come before
    ''' the press-any-key prompt.
    ''' </summary>
    Public Sub CreatePage_AP2_Page3(ByRef PageInfo As StermApp.PageInfo)
        Dim strActiveApp As String, itemp As Integer
        Dim arrDocData As Byte()
        strActiveApp = ""

        sg.StartDocText(strActiveApp, ColorBlack, ColorWhite, PageInfo.Codepage, KeyMaskNS, Nothing, Nothing)

        sg.TextTitle(strActiveApp, ColorBlue, ColorWhite, PageInfo.Codepage, TEXTCONTENT_2, Center)

        sg.TextSkipLines(strActiveApp, 1)
        sg.Text(strActiveApp, Nothing, ColorBlue, Nothing, PageInfo.param(0))

        sg.TextSkipLines(strActiveApp, 1)
        sg.Text(strActiveApp, Nothing, ColorYellow, Nothing, AP1_PAGE2_1_TEXT)

        sg.TextSkipLines(strActiveApp, 5)

        sg.Text(strActiveApp, Nothing, ColorGreen, Nothing, PRESS_ANY_KEY)

        sg.EndDocText(strActiveApp)
        arrDocData = Encoding.Unicode.GetBytes(strActiveApp)
        itemp = ImportSDK.SendSTermData(hConnect, arrDocData, arrDocData.Length)


    End Sub

#End Region

    ''' <summary>
    ''' Treatment list numbered 1 to 5 from param(5) through param(9). This needs at least ten param
    ''' entries by the time this page is built. Continue and Back are the labels.
    ''' </summary>
    Public Sub CreatePage_AP2_Page4(ByRef PageInfo As StermApp.PageInfo)
        Dim strActiveApp As String, itemp As Integer
        Dim arrDocData As Byte()
        strActiveApp = ""

        sg.StartDocText(strActiveApp, ColorBlack, ColorWhite, PageInfo.Codepage, KeyMaskNS, FooterContinue, FooterBack)
        sg.TextTitle(strActiveApp, ColorBlue, ColorWhite, PageInfo.Codepage, TEXTCONTENT_4, Center)
        sg.TextSkipLines(strActiveApp, 1)

        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, TEXT_LIST_2_1, Nothing, ColorWhite, Nothing, PageInfo.param(5))
        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, TEXT_LIST_2_2, Nothing, ColorWhite, Nothing, PageInfo.param(6))
        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, TEXT_LIST_2_3, Nothing, ColorWhite, Nothing, PageInfo.param(7))
        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, TEXT_LIST_2_4, Nothing, ColorWhite, Nothing, PageInfo.param(8))
        sg.TextList(strActiveApp, Nothing, ColorCyan, Nothing, TEXT_LIST_2_5, Nothing, ColorWhite, Nothing, PageInfo.param(9))

        sg.EndDocText(strActiveApp)

        arrDocData = Encoding.Unicode.GetBytes(strActiveApp)
        itemp = ImportSDK.SendSTermData(hConnect, arrDocData, arrDocData.Length)


    End Sub

    ''' <summary>
    ''' Asks for the nurse ID scan under the Patient Info title, with only a Back label and the
    ''' waiting placeholder in place of a value.
    ''' </summary>
    Public Sub CreatePage_AP2_Page4_5(ByRef PageInfo As StermApp.PageInfo)
        Dim strActiveApp As String, itemp As Integer
        Dim arrDocData As Byte()
        strActiveApp = ""

        sg.StartDocText(strActiveApp, ColorBlack, ColorWhite, PageInfo.Codepage, Nothing, Nothing, FooterBack)

        sg.TextTitle(strActiveApp, ColorBlue, ColorWhite, PageInfo.Codepage, TEXTCONTENT_2, Center)

        sg.TextSkipLines(strActiveApp, 1)


        sg.Text(strActiveApp, Nothing, ColorYellow, Nothing, TEXTCONTENT_6)

        sg.Text(strActiveApp, Nothing, ColorYellow, Nothing, AP1_WaitInput_TEXT)




        sg.EndDocText(strActiveApp)
        arrDocData = Encoding.Unicode.GetBytes(strActiveApp)
        itemp = ImportSDK.SendSTermData(hConnect, arrDocData, arrDocData.Length)


    End Sub

    ''' <summary>
    ''' Shows the scanned nurse ID from param(9) under the Patient Care title, with Save and Cancel
    ''' as labels. AP2_Page4 also reads param(9) as the fifth treatment line, so both pages display
    ''' whatever the caller stores in that one entry.
    ''' </summary>
    Public Sub CreatePage_AP2_Page4_7(ByRef PageInfo As StermApp.PageInfo)
        Dim strActiveApp As String, itemp As Integer
        Dim arrDocData As Byte()
        strActiveApp = ""

        sg.StartDocText(strActiveApp, ColorBlack, ColorWhite, PageInfo.Codepage, KeyMaskNS, FooterSave, FooterCancel)
        sg.TextTitle(strActiveApp, ColorBlue, ColorWhite, PageInfo.Codepage, TEXTCONTENT, Center)
        sg.TextSkipLines(strActiveApp, 1)

        sg.Text(strActiveApp, Nothing, ColorYellow, Nothing, TEXTCONTENT_6)
        sg.Text(strActiveApp, Nothing, ColorYellow, Nothing, PageInfo.param(9))

        sg.EndDocText(strActiveApp)

        arrDocData = Encoding.Unicode.GetBytes(strActiveApp)
        itemp = ImportSDK.SendSTermData(hConnect, arrDocData, arrDocData.Length)


    End Sub

    ''' <summary>
    ''' Save confirmation for the patient flow. The nurse ID from param(9) appears in blue, then two
    ''' blank lines and Record Saved!, with OK and Cancel as labels.
    ''' </summary>
    Public Sub CreatePage_AP2_Page5(ByRef PageInfo As StermApp.PageInfo)

        Dim strActiveApp As String, itemp As Integer
        Dim arrDocData As Byte()
        strActiveApp = ""

        sg.StartDocText(strActiveApp, ColorBlack, ColorWhite, PageInfo.Codepage, KeyMaskNS, FooterOK, FooterCancel)

        sg.TextTitle(strActiveApp, ColorBlue, ColorWhite, PageInfo.Codepage, TEXTCONTENT_2, Center)

        sg.TextSkipLines(strActiveApp, 1)

        sg.Text(strActiveApp, Nothing, ColorYellow, Nothing, TEXTCONTENT_6)
        sg.Text(strActiveApp, Nothing, ColorBlue, Nothing, PageInfo.param(9))


        sg.TextSkipLines(strActiveApp, 2)

        sg.Text(strActiveApp, Nothing, ColorYellow, Nothing, AP1_PAGE3_TEXT)


        sg.EndDocText(strActiveApp)
        arrDocData = Encoding.Unicode.GetBytes(strActiveApp)
        itemp = ImportSDK.SendSTermData(hConnect, arrDocData, arrDocData.Length)

    End Sub



#End Region

#End Region

    '''''''''''''''''''''''''Empty page'
    Public Sub CreatePage_Empty(ByRef PageInfo As StermApp.PageInfo)
        Dim strActiveApp As String, itemp As Integer
        Dim arrDocData As Byte()


        ' Skips the generator and sends a bare Doc element. Its 11 characters become 22 bytes
        ' after encoding.
        strActiveApp = "<Doc></Doc>"

        arrDocData = Encoding.Unicode.GetBytes(strActiveApp)
        itemp = ImportSDK.SendSTermData(hConnect, arrDocData, arrDocData.Length)

    End Sub

    ''' <summary>
    ''' Sends a Doc element carrying QT="1" and no content, also built without the generator.
    ''' </summary>
    Public Sub QuitPage(ByRef PageInfo As StermApp.PageInfo)
        Dim strActiveApp As String, itemp As Integer
        Dim arrDocData As Byte()
        ' The doubled quotes in the VB literal give single quotes in the text, so the document is
        ' 18 characters and 36 bytes once encoded.
        strActiveApp = "<Doc QT=""1""></Doc>"

        arrDocData = Encoding.Unicode.GetBytes(strActiveApp)
        itemp = ImportSDK.SendSTermData(hConnect, arrDocData, arrDocData.Length)
    End Sub

#End Region

End Class
