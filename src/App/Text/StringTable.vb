' StringTable: the program's table of texts, read by every part of it as StringTable.<name>().
' The real texts are hidden from the reader and are not part of this repository, so each function
' returns its own name: a hidden text shows as its name and each control name stays distinct.
' Names differ only by case in the callers (fC, fc) are one Visual Basic member, so there is one
' function per name. Only where the code parses the value does a function return the plainest
' value its callers need (address and domain patterns, masks, separators, prefixes).
Namespace App.Text

    ''' <summary>
    ''' Being a Module, its functions are shared and need no instance or setup; each returns a
    ''' compile-time constant, so every call gives the same text and the order of calls never
    ''' matters.
    ''' </summary>
    Module StringTable

        ''' <summary>
        ''' NameOf yields the identifier exactly as written inside it, fixed at compile time, so
        ''' aC() returns aC, and renaming a function changes the text that every caller receives.
        ''' </summary>
        Function aC() As String
            Return NameOf(aC)
        End Function
        Function aD() As String
            Return NameOf(aD)
        End Function
        ''' <summary>
        ''' One of the values callers parse, so its exact characters matter: four groups of three
        ''' characters joined by dots, with the first place of each group a 9 and the other two a 0.
        ''' </summary>
        Function aE() As String
            Return "990.990.990.990"
        End Function
        ''' <summary>
        ''' Same shape as aE, fifteen characters with dots at the fourth, eighth and twelfth places,
        ''' but here every other place is a 9.
        ''' </summary>
        Function aF() As String
            Return "999.999.999.999"
        End Function
        Function aG() As String
            Return NameOf(aG)
        End Function
        Function aH() As String
            Return NameOf(aH)
        End Function
        Function aI() As String
            Return NameOf(aI)
        End Function
        Function aJ() As String
            Return NameOf(aJ)
        End Function
        Function aK() As String
            Return NameOf(aK)
        End Function
        Function aL() As String
            Return NameOf(aL)
        End Function
        Function aM() As String
            Return NameOf(aM)
        End Function
        Function aN() As String
            Return NameOf(aN)
        End Function
        Function aO() As String
            Return NameOf(aO)
        End Function
        Function aP() As String
            Return NameOf(aP)
        End Function
        Function aQ() As String
            Return NameOf(aQ)
        End Function
        Function aR() As String
            Return NameOf(aR)
        End Function
        ''' <summary>
        ''' As is a Visual Basic keyword in any letter case, so this name needs brackets to be
        ''' declared; NameOf drops them and returns aS.
        ''' </summary>
        Function [aS]() As String
            Return NameOf([aS])
        End Function
        Function aT() As String
            Return NameOf(aT)
        End Function
        Function aU() As String
            Return NameOf(aU)
        End Function
        Function aV() As String
            Return NameOf(aV)
        End Function
        Function aW() As String
            Return NameOf(aW)
        End Function
        Function aX() As String
            Return NameOf(aX)
        End Function
        Function aY() As String
            Return NameOf(aY)
        End Function
        Function aZ() As String
            Return NameOf(aZ)
        End Function
        ''' <summary>
        ''' The list follows alphabetical order ignoring case, which is why B sits between aZ and
        ''' BA; a second declaration differing only in case would be a duplicate that Visual Basic
        ''' will not compile, and this order puts such a pair side by side.
        ''' </summary>
        Function B() As String
            Return NameOf(B)
        End Function
        Function BA() As String
            Return NameOf(BA)
        End Function
        ''' <summary>
        ''' Like the other name-returning functions, these give text that simply joins names:
        ''' BatchFirstLine() &amp; BatchSecondLine() is BatchFirstLineBatchSecondLine.
        ''' </summary>
        Function BatchFilePrefix() As String
            Return NameOf(BatchFilePrefix)
        End Function
        Function BatchFileSuffix() As String
            Return NameOf(BatchFileSuffix)
        End Function
        Function BatchFirstLine() As String
            Return NameOf(BatchFirstLine)
        End Function
        Function BatchSecondLine() As String
            Return NameOf(BatchSecondLine)
        End Function
        Function BatchTimeoutLine() As String
            Return NameOf(BatchTimeoutLine)
        End Function
        Function BatchWaitLine() As String
            Return NameOf(BatchWaitLine)
        End Function
        Function BB() As String
            Return NameOf(BB)
        End Function
        Function BC() As String
            Return NameOf(BC)
        End Function
        Function BD() As String
            Return NameOf(BD)
        End Function
        Function BE() As String
            Return NameOf(BE)
        End Function
        Function BF() As String
            Return NameOf(BF)
        End Function
        Function BG() As String
            Return NameOf(BG)
        End Function
        Function BH() As String
            Return NameOf(BH)
        End Function
        Function BI() As String
            Return NameOf(BI)
        End Function
        Function BJ() As String
            Return NameOf(BJ)
        End Function
        Function BK() As String
            Return NameOf(BK)
        End Function
        Function BL() As String
            Return NameOf(BL)
        End Function
        Function BM() As String
            Return NameOf(BM)
        End Function
        Function BN() As String
            Return NameOf(BN)
        End Function
        Function BO() As String
            Return NameOf(BO)
        End Function
        Function bp() As String
            Return "."
        End Function
        ''' <summary>
        ''' Returns a single comma; splitting "127,  0,  0, 10" on it gives parts that keep their
        ''' padding, such as "  0", which Integer.Parse's default style still reads as 127, 0, 0 and
        ''' 10.
        ''' </summary>
        Function bQ() As String
            Return ","
        End Function
        Function BR() As String
            Return NameOf(BR)
        End Function
        Function BS() As String
            Return NameOf(BS)
        End Function
        Function BT() As String
            Return NameOf(BT)
        End Function
        Function BU() As String
            Return NameOf(BU)
        End Function
        Function BV() As String
            Return NameOf(BV)
        End Function
        Function BW() As String
            Return NameOf(BW)
        End Function
        Function BX() As String
            Return NameOf(BX)
        End Function
        Function BY() As String
            Return NameOf(BY)
        End Function
        Function BZ() As String
            Return NameOf(BZ)
        End Function
        Function CA() As String
            Return NameOf(CA)
        End Function
        Function CB() As String
            Return "http://"
        End Function
        Function Cc() As String
            Return ""
        End Function
        ''' <summary>
        ''' Callers may write this name in another case, such as StringTable.Cd(); that is the same
        ''' member, and the text is still CD as spelled inside NameOf.
        ''' </summary>
        Function CD() As String
            Return NameOf(CD)
        End Function
        Function CE() As String
            Return NameOf(CE)
        End Function
        Function CF() As String
            Return NameOf(CF)
        End Function
        Function CG() As String
            Return NameOf(CG)
        End Function
        Function CH() As String
            Return NameOf(CH)
        End Function
        Function CI() As String
            Return NameOf(CI)
        End Function
        Function CJ() As String
            Return NameOf(CJ)
        End Function
        Function CK() As String
            Return NameOf(CK)
        End Function
        Function CL() As String
            Return NameOf(CL)
        End Function
        Function CM() As String
            Return NameOf(CM)
        End Function
        Function CN() As String
            Return NameOf(CN)
        End Function
        ''' <summary>
        ''' A single space, so joining a and b with it gives "a b"; splitting on it leaves an empty
        ''' part wherever two spaces meet.
        ''' </summary>
        Function CO() As String
            Return " "
        End Function
        ''' <summary>
        ''' Concatenating CopyCommandStart(), a path and CopyCommandEnd() gives CopyCommandStart,
        ''' the path and CopyCommandEnd run together, since these functions add no spaces.
        ''' </summary>
        Function CopyCommandEnd() As String
            Return NameOf(CopyCommandEnd)
        End Function
        Function CopyCommandStart() As String
            Return NameOf(CopyCommandStart)
        End Function
        Function CopyCommandTarget() As String
            Return NameOf(CopyCommandTarget)
        End Function
        ''' <summary>
        ''' Path.Combine(folder, Cp(), CQ()) in FormTests gives folder\CP\CQ, because both functions
        ''' return their own names.
        ''' </summary>
        Function CP() As String
            Return NameOf(CP)
        End Function
        Function CQ() As String
            Return NameOf(CQ)
        End Function
        Function CR() As String
            Return NameOf(CR)
        End Function
        Function CS() As String
            Return NameOf(CS)
        End Function
        Function CT() As String
            Return NameOf(CT)
        End Function
        Function CU() As String
            Return NameOf(CU)
        End Function
        Function CV() As String
            Return NameOf(CV)
        End Function
        Function CW() As String
            Return NameOf(CW)
        End Function
        Function CX() As String
            Return NameOf(CX)
        End Function
        ''' <summary>
        ''' Path.Combine(folder, Cy(), CZ()) gives folder\CY\CZ, while cZ() alone, the same member
        ''' as CZ, names folder\CZ.
        ''' </summary>
        Function CY() As String
            Return NameOf(CY)
        End Function
        Function CZ() As String
            Return NameOf(CZ)
        End Function
        Function DA() As String
            Return NameOf(DA)
        End Function
        Function DB() As String
            Return NameOf(DB)
        End Function
        Function DC() As String
            Return NameOf(DC)
        End Function
        Function DD() As String
            Return NameOf(DD)
        End Function
        Function DE() As String
            Return NameOf(DE)
        End Function
        Function DF() As String
            Return NameOf(DF)
        End Function
        Function DG() As String
            Return NameOf(DG)
        End Function
        Function DH() As String
            Return NameOf(DH)
        End Function
        Function DI() As String
            Return NameOf(DI)
        End Function
        Function DJ() As String
            Return NameOf(DJ)
        End Function
        Function DK() As String
            Return NameOf(DK)
        End Function
        Function DL() As String
            Return NameOf(DL)
        End Function
        Function DM() As String
            Return NameOf(DM)
        End Function
        Function DN() As String
            Return NameOf(DN)
        End Function
        ''' <summary>
        ''' Do is a keyword, so the declaration is bracketed; the returned text is DO without the
        ''' brackets.
        ''' </summary>
        Function [DO]() As String
            Return NameOf([DO])
        End Function
        ''' <summary>
        ''' Put in front of another string, it yields that string preceded by DownloadErrorPrefix
        ''' with nothing in between.
        ''' </summary>
        Function DownloadErrorPrefix() As String
            Return NameOf(DownloadErrorPrefix)
        End Function
        Function DP() As String
            Return NameOf(DP)
        End Function
        Function DQ() As String
            Return NameOf(DQ)
        End Function
        Function DR() As String
            Return NameOf(DR)
        End Function
        Function DS() As String
            Return NameOf(DS)
        End Function
        Function DT() As String
            Return NameOf(DT)
        End Function
        Function DU() As String
            Return NameOf(DU)
        End Function
        Function DV() As String
            Return NameOf(DV)
        End Function
        Function DW() As String
            Return NameOf(DW)
        End Function
        Function DX() As String
            Return NameOf(DX)
        End Function
        Function DY() As String
            Return NameOf(DY)
        End Function
        Function DZ() As String
            Return NameOf(DZ)
        End Function
        Function EA() As String
            Return NameOf(EA)
        End Function
        ''' <summary>
        ''' FormTests reads a file named by eb() in the key folder; that call reaches this member,
        ''' so the file is named EB.
        ''' </summary>
        Function EB() As String
            Return NameOf(EB)
        End Function
        Function EC() As String
            Return NameOf(EC)
        End Function
        Function ED() As String
            Return NameOf(ED)
        End Function
        Function EE() As String
            Return NameOf(EE)
        End Function
        Function EF() As String
            Return NameOf(EF)
        End Function
        Function EG() As String
            Return NameOf(EG)
        End Function
        Function EH() As String
            Return NameOf(EH)
        End Function
        Function EI() As String
            Return NameOf(EI)
        End Function
        Function EJ() As String
            Return NameOf(EJ)
        End Function
        Function EK() As String
            Return NameOf(EK)
        End Function
        Function EL() As String
            Return NameOf(EL)
        End Function
        Function EM() As String
            Return NameOf(EM)
        End Function
        Function EN() As String
            Return NameOf(EN)
        End Function
        Function EO() As String
            Return NameOf(EO)
        End Function
        Function EP() As String
            Return NameOf(EP)
        End Function
        Function EQ() As String
            Return NameOf(EQ)
        End Function
        Function ER() As String
            Return NameOf(ER)
        End Function
        Function ES() As String
            Return NameOf(ES)
        End Function
        Function ET() As String
            Return NameOf(ET)
        End Function
        Function EU() As String
            Return NameOf(EU)
        End Function
        Function EV() As String
            Return NameOf(EV)
        End Function
        Function EW() As String
            Return NameOf(EW)
        End Function
        Function EX() As String
            Return NameOf(EX)
        End Function
        Function EY() As String
            Return NameOf(EY)
        End Function
        Function EZ() As String
            Return NameOf(EZ)
        End Function
        Function FA() As String
            Return NameOf(FA)
        End Function
        Function FB() As String
            Return NameOf(FB)
        End Function
        ''' <summary>
        ''' FormTests compares a dialog's text with fc(), which reaches this member and returns FC;
        ''' since the text is only the name, that test checks which message was chosen, not its
        ''' wording.
        ''' </summary>
        Function FC() As String
            Return NameOf(FC)
        End Function
        Function FD() As String
            Return NameOf(FD)
        End Function
        ''' <summary>
        ''' fe() and fE() in callers both reach this member, so messages built as fd() &amp; fe()
        ''' and fd() &amp; fE() are the same text, FDFE.
        ''' </summary>
        Function FE() As String
            Return NameOf(FE)
        End Function
        Function FF() As String
            Return NameOf(FF)
        End Function
        ''' <summary>
        ''' Domain-name pattern: one or more labels of letters, digits and hyphens joined by dots,
        ''' each label starting and ending with a letter or digit; site.example and a match, while
        ''' bad_domain!, -a.b, a..b and a name with a trailing dot do not, and label and total
        ''' lengths are not limited.
        ''' </summary>
        Function fG() As String
            Return "^([A-Za-z0-9]([A-Za-z0-9-]*[A-Za-z0-9])?\.)*[A-Za-z0-9]([A-Za-z0-9-]*[A-Za-z0-9])?$"
        End Function
        Function FH() As String
            Return NameOf(FH)
        End Function
        Function FI() As String
            Return NameOf(FI)
        End Function
        Function fJ() As String
            Return "^((25[0-5]|2[0-4][0-9]|[01]?[0-9]?[0-9])\.){3}(25[0-5]|2[0-4][0-9]|[01]?[0-9]?[0-9])$"
        End Function
        Function FK() As String
            Return NameOf(FK)
        End Function
        Function FL() As String
            Return NameOf(FL)
        End Function
        Function FM() As String
            Return NameOf(FM)
        End Function
        Function FN() As String
            Return NameOf(FN)
        End Function
        Function FO() As String
            Return NameOf(FO)
        End Function
        Function FP() As String
            Return NameOf(FP)
        End Function
        Function FQ() As String
            Return NameOf(FQ)
        End Function
        Function FR() As String
            Return NameOf(FR)
        End Function
        Function FS() As String
            Return NameOf(FS)
        End Function
        Function FT() As String
            Return NameOf(FT)
        End Function
        Function FU() As String
            Return NameOf(FU)
        End Function
        Function FV() As String
            Return NameOf(FV)
        End Function
        Function FW() As String
            Return NameOf(FW)
        End Function
        Function FX() As String
            Return NameOf(FX)
        End Function
        Function FY() As String
            Return NameOf(FY)
        End Function
        Function FZ() As String
            Return NameOf(FZ)
        End Function
        Function GA() As String
            Return NameOf(GA)
        End Function
        Function GB() As String
            Return NameOf(GB)
        End Function
        Function GC() As String
            Return NameOf(GC)
        End Function
        Function GD() As String
            Return NameOf(GD)
        End Function
        Function GE() As String
            Return NameOf(GE)
        End Function
        Function GF() As String
            Return NameOf(GF)
        End Function
        Function GG() As String
            Return NameOf(GG)
        End Function
        Function GH() As String
            Return NameOf(GH)
        End Function
        Function GI() As String
            Return NameOf(GI)
        End Function
        Function GJ() As String
            Return NameOf(GJ)
        End Function
        Function GK() As String
            Return NameOf(GK)
        End Function
        Function GL() As String
            Return NameOf(GL)
        End Function
        Function GM() As String
            Return NameOf(GM)
        End Function
        Function GN() As String
            Return NameOf(GN)
        End Function
        Function GO() As String
            Return NameOf(GO)
        End Function
        Function GP() As String
            Return NameOf(GP)
        End Function
        Function GQ() As String
            Return NameOf(GQ)
        End Function
        Function GR() As String
            Return NameOf(GR)
        End Function
        Function GS() As String
            Return NameOf(GS)
        End Function
        Function GT() As String
            Return NameOf(GT)
        End Function
        Function GU() As String
            Return NameOf(GU)
        End Function
        Function GV() As String
            Return NameOf(GV)
        End Function
        Function GW() As String
            Return NameOf(GW)
        End Function
        Function GX() As String
            Return NameOf(GX)
        End Function
        ''' <summary>
        ''' The literal is one backslash character, since Visual Basic string literals have no
        ''' escape sequences; joining dir and file with it gives dir\file.
        ''' </summary>
        Function K() As String
            Return "\"
        End Function
        Function l() As String
            Return ""
        End Function
        Function m() As String
            Return NameOf(m)
        End Function
        Function O() As String
            Return NameOf(O)
        End Function
        ''' <summary>
        ''' Returns the word Quote, not a quotation mark, so Quote() &amp; x &amp; Quote() gives
        ''' QuotexQuote.
        ''' </summary>
        Function Quote() As String
            Return NameOf(Quote)
        End Function
        Function R() As String
            Return NameOf(R)
        End Function
        ''' <summary>
        ''' The three Restart functions return their names, so RestartCommandStart() &amp;
        ''' RestartCommandMiddle() &amp; RestartCommandEnd() is those three names run together.
        ''' </summary>
        Function RestartCommandEnd() As String
            Return NameOf(RestartCommandEnd)
        End Function
        Function RestartCommandMiddle() As String
            Return NameOf(RestartCommandMiddle)
        End Function
        Function RestartCommandStart() As String
            Return NameOf(RestartCommandStart)
        End Function
        ''' <summary>
        ''' Must stay equal to the ProgId on the ShellObject stub, ShellObjectName: in a build that
        ''' includes the stub, CreateObject looks the class up by this text, so renaming this
        ''' function alone makes the lookup fail.
        ''' </summary>
        Function ShellObjectName() As String
            Return NameOf(ShellObjectName)
        End Function
        Function t() As String
            Return NameOf(t)
        End Function
        ''' <summary>
        ''' Appended to a file name, it gives that name followed directly by UpdateFileSuffix, with
        ''' no separator added.
        ''' </summary>
        Function UpdateFileSuffix() As String
            Return NameOf(UpdateFileSuffix)
        End Function
        ''' <summary>
        ''' The UpdatePrompt functions differ only in their last word, and each returns its full
        ''' name, so any two of them give distinct texts.
        ''' </summary>
        Function UpdatePromptCurrent() As String
            Return NameOf(UpdatePromptCurrent)
        End Function
        Function UpdatePromptEnd() As String
            Return NameOf(UpdatePromptEnd)
        End Function
        Function UpdatePromptNew() As String
            Return NameOf(UpdatePromptNew)
        End Function
        Function UpdatePromptStart() As String
            Return NameOf(UpdatePromptStart)
        End Function
        ''' <summary>
        ''' Last entry in the order; a new name sorting after y, such as z, goes below it.
        ''' </summary>
        Function y() As String
            Return NameOf(y)
        End Function

    End Module

End Namespace
