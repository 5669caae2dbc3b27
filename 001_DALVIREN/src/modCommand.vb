Imports System.IO.Ports
Imports System.IO
Imports System.Threading
Imports DALVIREN.Communication

Imports System.Data
Imports System.Xml

Module modCommand
    Public msTimeDiff As Integer

    Public cmdQryInf As String               '  - query instrument info
    Public cmdQryVoltMax As String           '  - voltage max  in mV
    Public cmdQryVoltMin As String           '  - voltage min  in mV 
    Public cmdQryVolt As String              '  - voltage setting in mV
    Public cmdQryCurrMax As String           '  - current max in mA  
    Public cmdQryCurrMin As String           '  - current min in mA  
    Public cmdQryCurr As String              '  - current in mA 
    Public cmdQryVoltProtMax As String       '  - voltage protecion max in mV 
    Public cmdQryVoltProtMin As String       '  - voltage protecion min in mV 
    Public cmdQryVoltProt As String          '  - voltage protecion in mV 
    Public cmdQryCurrProtMax As String       '  - current protection max in mA  
    Public cmdQryCurrProtMin As String       '  - current protection min in mA 
    Public cmdQryCurrProt As String          '  - current protection in mA  
    Public cmdQryResMax As String            '  - resistor protection max in ohm  
    Public cmdQryResMin As String            '  - resistor protection min in ohm  
    Public cmdQryRes As String               '  - resistor protection in ohm  
    Public cmdQryOutpMode As String          '  - output mode (res/cc/cv)
    Public cmdQryVoltSlewRisMax As String    '  - voltage rising slew rate max in mV/uS 
    Public cmdQryVoltSlewRisMin As String    '  - voltage rising slew rate min in mV/uS 
    Public cmdQryVoltSlewRis As String       '  - voltage rising slew rate in mV/uS 
    Public cmdQryVoltSlewFallMax As String   '  - voltage falling slew rate max in mV/uS 
    Public cmdQryVoltSlewFallMin As String   '  - voltage falling slew rate min in mV/uS 
    Public cmdQryVoltSlewFall As String      '  - voltage falling slew rate in mV/uS 
    Public cmdQryCurrSlewRisMax As String    '  - current rising slew rate max in mA/uS 
    Public cmdQryCurrSlewRisMin As String    '  - current rising slew rate min in mA/uS 
    Public cmdQryCurrSlewRis As String       '  - current rising slew rate in mA/uS 
    Public cmdQryCurrSlewFallMax As String   '  - current falling slew rate max in mA/uS 
    Public cmdQryCurrSlewFallMin As String   '  - current falling slew rate min in mA/uS 
    Public cmdQryCurrSlewFall As String      '  - current falling slew rate in mA/uS 
    Public cmdQryDelOff As String            '  - output delay off in mS 
    Public cmdQryDelOn As String             '  - output delay on in ms 
    Public cmdQryConfBleederStat As String   '  - configuration bleeder off/on 
    Public cmdQryConfBeepStat As String      '  - configuration beeper enable
    Public cmdQryOutp As String              '  - output state 
    Public cmdQryConfVoltCtrl As String      '  - configuration voltage control enable 
    Public cmdQryConfCurrCtrl As String      '  - configuration current control enable
    Public cmdQryConfOutpPon As String       '  - configuration output memory state on power on 
    Public cmdQryConfMsl As String           '  - configuration front panel buttons/knob lock enable 
    Public cmdQryConfBtrProt As String       '  - configuration battery protection enable 
    Public cmdQryConfOutpExtMode As String   '  - configuration external voltage modulation enable 
    Public cmdQryCommGpibAddr As String      '  - configuration gpib address 
    Public cmdQryCommLanMac As String        '  - configuration ip mac address 
    Public cmdQryCommLanHost As String       '  - configuration lan host name 
    Public cmdQryCommLanDhcp As String       '  - configuration use of dhcp server enable 
    Public cmdQryCommLanIpad As String       '  - configuration lan dhcp ip address 
    Public cmdQryCommLanSmas As String       '  - configuration lan dhcp subnet mask 
    Public cmdQryCommLanGate As String       '  - configuration lan dhcp gateway 
    Public cmdQryCommLanDns As String        '  - configuration lan dhcp dns 
    Public cmdQryCommEnableLan As String     '  - communication enable/disable lan 
    Public cmdQryCommEnableSock As String    '  - communication enable/disable socket 
    Public cmdQryCommEnableWeb As String     '  - communication enable/disable web 
    Public cmdQryCommLanWebPact As String    '  - configuration lan web port 
    Public cmdQryCommLanWebPass As String    '  - configuration lan web passwrod  

    Public cmdSetInf As String              '  - set instrument info 
    Public cmdSetVoltMax As String          '  - set voltage max  in mV
    Public cmdSetVoltMin As String          '  - set voltage min  in mV 
    Public cmdSetVolt As String             '  - set voltage  in mV 
    Public cmdSetCurrMax As String          '  - set current max in mA 
    Public cmdSetCurrMin As String          '  - set current min  in mA 
    Public cmdSetCurr As String             '  - set current in mA  
    Public cmdSetVoltProtMax As String      '  - set voltage protecion max in mV 
    Public cmdSetVoltProtMin As String      '  - set voltage protecion min in mV 
    Public cmdSetVoltProt As String         '  - set voltage protecion in mV 
    Public cmdSetCurrProtMax As String      '  - set current protection max in mA  
    Public cmdSetCurrProtMin As String      '  - set current protection min in mA 
    Public cmdSetCurrProt As String         '  - set current protection in mA  
    Public cmdSetResMax As String           '  - set resistor protection max in ohm  
    Public cmdSetResMin As String           '  - set resistor protection min in ohm  
    Public cmdSetRes As String              '  - set resistor protection in ohm  
    Public cmdSetOutpMode As String         '  - set output mode (res/cc/cv) 
    Public cmdSetVoltSlewRisMax As String   '  - set voltage rising slew rate max in mV/uS 
    Public cmdSetVoltSlewRisMin As String   '  - set voltage rising slew rate min in mV/uS 
    Public cmdSetVoltSlewRis As String      '  - set voltage rising slew rate in mV/uS 
    Public cmdSetVoltSlewFallMax As String  '  - set voltage falling slew rate max in mV/uS 
    Public cmdSetVoltSlewFallMin As String  '  - set voltage falling slew rate min in mV/uS 
    Public cmdSetVoltSlewFall As String     '  - set voltage falling slew rate in mV/uS 
    Public cmdSetCurrSlewRisMax As String   '  - set current rising slew rate max in mA/uS 
    Public cmdSetCurrSlewRisMin As String   '  - set current rising slew rate min in mA/uS 
    Public cmdSetCurrSlewRis As String      '  - set current rising slew rate in mA/uS 
    Public cmdSetCurrSlewFallMax As String  '  - set current falling slew rate max in mA/uS 
    Public cmdSetCurrSlewFallMin As String  '  - set current falling slew rate min in mA/uS 
    Public cmdSetCurrSlewFall As String     '  - set current falling slew rate in mA/uS 
    Public cmdSetDelOff As String           '  - set output delay off in mS 
    Public cmdSetDelOn As String            '  - set output delay on in ms 
    Public cmdSetConfBleederStat As String  '  - set configuration bleeder off/on 
    Public cmdSetConfBeepStat As String     '  - set configuration beeper enable
    Public cmdSetOutp As String             '  - set output state 
    Public cmdSetConfVoltCtrl As String     '  - set configuration voltage control enable 
    Public cmdSetConfCurrCtrl As String     '  - set configuration current control enable
    Public cmdSetConfOutpPon As String      '  - set configuration output memory state on power on 
    Public cmdSetConfMsl As String          '  - set configuration front panel buttons/knob lock enable 
    Public cmdSetConfBtrProt As String      '  - set configuration battery protection enable 
    Public cmdSetConfOutpExtMode As String  '  - set configuration external voltage modulation enable 
    Public cmdSetCommGpibAddr As String     '  - set configuration gpib address 
    Public cmdSetCommLanMac As String       '  - set configuration ip mac address 
    Public cmdSetCommLanHost As String      '  - set configuration lan host name 
    Public cmdSetCommLanDhcp As String      '  - set configuration use of dhcp server enable 
    Public cmdSetCommLanIpad As String      '  - set configuration lan dhcp ip address 
    Public cmdSetCommLanSmas As String      '  - set configuration lan dhcp subnet mask 
    Public cmdSetCommLanGate As String      '  - set configuration lan dhcp gateway 
    Public cmdSetCommLanDns As String       '  - set configuration lan dhcp dns 
    Public cmdSetCommEnableLan As String    '  - set communication enable/disable lan 
    Public cmdSetCommEnableSock As String   '  - set communication enable/disable socket 
    Public cmdSetCommEnableWeb As String    '  - set communication enable/disable web 
    Public cmdSetCommLanWebPact As String   '  - set configuration lan web port 
    Public cmdSetCommLanWebPass As String   '  - set configuration lan web passwrod 

    '简化指令 EC1k_APS（e.g.，QryConf_Out_Freq 匹配为MEAS:FREQuency?,是软件需要用到的命令集合） 2015/3/24

    '仪器基本设置
    Public cmdQryOutputFreq As String       '  - Get Output Freq
    Public cmdQryOutputFreqMin As String    '  - Get min Freq
    Public cmdQryOutputFreqMax As String    '  - Get max Freq 
    Public cmdSetOutputFreq As String       '  - Set Output Freq

    '相位
    Public cmdQryPhaseStarImm As String     '  - Qery Phase Start
    Public cmdSetPhaseStarImm As String     '  - Set Phase Start
    Public cmdSetPhaseStarEnable As String
    Public cmdQryPhaseStarEnable As String
    Public cmdSetPhaseStarEnableOn As String
    Public cmdSetPhaseStarEnableOff As String
    Public cmdQryPhaseStopImm As String     '  - Qery Phase Stop
    Public cmdSetPhaseStopImm As String     '  - Config Phase Stop 
    Public cmdQryPhaseImm As String         '  - Get Phase Immgediately
    Public cmdSetPhaseImm As String         '  - Set Phase Immgediately
    Public cmdSetPhaseStopEnable As String
    Public cmdQryPhaseStopEnable As String
    Public cmdSetPhaseStopEnableOn As String
    Public cmdSetPhaseStopEnableOff As String

    '限制设置
    Public cmdQryCurrLimPeakHigh As String  '  - Query Curr Limit Peak High
    Public cmdSetCurrLimPeakHigh As String  '  - Config Curr Limit Peak High 
    Public cmdQryCurrLimPeakLow As String   '  - Query Curr Limit Peak Low
    Public cmdSetCurrLimPeakLow As String   '  - Config Curr Limit Peak Low 
    Public cmdQryCurrLimRms As String       '  - Query Curr Limit RMS High
    Public cmdSetCurrLimRms As String       '  - Config Curr Limit RMS High
    Public cmdQryCurrLimRmsMode As String
    Public cmdSetCurrLimRmsMode As String
    Public cmdQryCurrLimRmsTime As String
    Public cmdSetCurrLimRmsTime As String
    Public cmdQryCurrLimPeakMode As String
    Public cmdSetCurrLimPeakMode As String
    Public cmdQryCurrLimPeakTime As String
    Public cmdSetCurrLimPeakTime As String
    Public cmdQryVolLimPeakHigh As String   '  - Query Vol Limit Peak High
    Public cmdSetVolLimPeakHigh As String   '  - Config Vol Limit Peak High
    Public cmdQryVolLimPeakLow As String    '  - Query Vol Limit Peak Low
    Public cmdSetVolLimPeakLow As String    '  - Config Vol Limit Peak Low
    Public cmdQryVolLimRms As String        '  - Query Vol Limit RMS
    Public cmdSetVolLimRms As String        '  - Config Vol Limit RMS
    Public cmdQryVolLimVpp As String        '  - Query Vol Limit Vpp
    Public cmdSetVolLimVpp As String        '  - Config Vol Limit Vpp
    Public cmdQryVolImm As String           '  - Get Vol Level Immgediately
    Public cmdSetVolImm As String           '  - Set Vol Level Immgediately
    Public cmdSetDcVolImm As String
    Public cmdQryDcVolImm As String
    Public cmdQryFreqLimHigh As String      '  - Query Freq Limit High
    Public cmdSetFreqLimHigh As String      '  - Config Freq Limit High
    Public cmdQryFreqLimLow As String       '  - Query Freq Limit Low
    Public cmdSetFreqLimLow As String       '  - Config Freq Limit Low
    Public cmdQryVolRange As String         '  - Vol Range
    Public cmdSetVolRange As String         '  - Vol Range
    Public cmdQryFreqImm As String          '  - Get Freq Overview  - Status
    Public cmdSetFreqImm As String
    Public cmdQryMemStatus As String
    Public cmdSetWave As String             '  - Sel the Waveform
    Public cmdQryWave As String

    '  - Switch Mode Seq/Sim
    Public cmdSetMode As String             '  - Sel mode :Mode 
    Public cmdQryMode As String             '  - Get current mode 

    Public cmdQrySeqCond As String
    Public cmdQrySimCond As String
    Public cmdSetSeqCond As String
    Public cmdSetSimCond As String

    '  - Switch Mode Seq/Sim
    Public cmdClear As String = "*CLS"      '  - 清除指令
    Public cmdReset As String = "*RST"      '  - 复位指令
    Public cmdQrySeqExeStep As String = ":SEQ:CST?"
    Public cmdQrySinExeStep As String = ":SIM:CST?"
    Public cmdSetSeqClear As String = ":DATA:SEQ:CLE 1" '清空序列缓存
    Public cmdQryEPAR As String = ":SEQ:EPAR?"
    ''' <summary>
    ''' The parameters appear as ?NAME? tokens in a fixed order: twelve for EPAR here and eight for
    ''' TPAR below.
    ''' </summary>
    Public cmdSetEPAR As String = ":SEQ:EPAR ?DCVAL?,?DCTYPE?,?ACVOL?,?ACTYPE?,?FREQ?,?FREQTYPE?,?WFORM?,?WFORMTYPE?,?STARTPH?,?STAPRTPHOPER?,?STEPSYNC?,?STEPSYNCOPER?"
    Public cmdQryTPAR As String = ":SEQ:TPAR?"
    Public cmdSetTPAR As String = ":SEQ:TPAR ?STEPTIME?,?STEPENDPHMODE?,?STEPENDPH?,?STEPTERM?,?JUMPSTEPN?,?JUMPSTEPT?,?BRAN0?,?BRAN1?"
    Public cmdQryStep As String = ":SEQ:STEP?"
    ''' <summary>
    ''' Unlike most set headers in this module, this one has no trailing space, so the caller must
    ''' supply the separator before any argument.
    ''' </summary>
    Public cmdSetStep As String = ":SEQ:STEP"

    Public DataOper As New clsDataOperate

#Region "初始化设置指令集"

    ''' <summary>
    ''' Loads twelve set commands from a per-model XML table, looked up by their Command_id, and
    ''' derives the matching queries from them. The fields are shared module state, so whichever of
    ''' this overload, InitAPSCmd() or InitPswCmd() runs last decides the strings that are sent.
    ''' </summary>
    Public Sub InitAPSCmd(ByVal sModel As String)

        Dim Dset As DataSet
        Dim Dview As DataView

        Dim Row As Integer
        Dim Xreader As XmlReader
        '*****************************************************

        '定位到Xml数据库文件目录
        Select Case sModel
            Case "EC1000S"
                ' The file name is relative, so it resolves against the process's current
                ' directory rather than the executable's folder. Only the exact string "EC1000S"
                ' selects the first table; every other model, including Nothing or an empty
                ' string, falls through to EC1000SA.xml.
                Xreader = XmlReader.Create("EC1000S.xml", New XmlReaderSettings())
            Case Else
                Xreader = XmlReader.Create("EC1000SA.xml", New XmlReaderSettings())
        End Select


        Dset = New DataSet()
        ' The schema is inferred from the file, and only the first table is used. The lookups
        ' below need that table to have Command_id and Command_code columns.
        Dset.ReadXml(Xreader)
        Xreader.Close()

        '设置视图
        Dview = New DataView(Dset.Tables(0))

        ' DataView.Find searches only on the Sort key, so Sort must be set to Command_id before
        ' any Find call below.
        Dview.Sort = "Command_id"
        Row = Dview.Find("Command_id")
        If Row = -1 Then
            System.Diagnostics.Debug.WriteLine("Item Not Found")
        Else
            System.Diagnostics.Debug.WriteLine(Dview(Row)("Command_code").ToString())
        End If



        ' Every id looked up from here on must exist in the Command_id column. Find returns -1 for
        ' a missing key, and that index is then used as a row.
        Row = Dview.Find("cmdSetCurrLimRms")
        ' Trim removes whitespace or line breaks taken from the XML element text. The single
        ' trailing space then separates the header from the value the caller appends. For example,
        ' " :CURR:LIM:RMS\n" becomes ":CURR:LIM:RMS ".
        cmdSetCurrLimRms = Dview(Row)("Command_code").ToString().Trim() + " "

        Row = Dview.Find("cmdSetCurrLimPeakHigh")
        cmdSetCurrLimPeakHigh = Dview(Row)("Command_code").ToString().Trim() + " "

        Row = Dview.Find("cmdSetCurrLimPeakLow")
        cmdSetCurrLimPeakLow = Dview(Row)("Command_code").ToString().Trim() + " "

        Row = Dview.Find("cmdSetVolImm")
        cmdSetVolImm = Dview(Row)("Command_code").ToString().Trim() + " "

        Row = Dview.Find("cmdSetFreqImm")
        cmdSetFreqImm = Dview(Row)("Command_code").ToString().Trim() + " "

        Row = Dview.Find("cmdSetFreqLimHigh")
        cmdSetFreqLimHigh = Dview(Row)("Command_code").ToString().Trim() + " "

        Row = Dview.Find("cmdSetFreqLimLow")
        cmdSetFreqLimLow = Dview(Row)("Command_code").ToString().Trim() + " "

        Row = Dview.Find("cmdSetWave")
        cmdSetWave = Dview(Row)("Command_code").ToString().Trim() + " "

        Row = Dview.Find("cmdSetPhaseImm")
        cmdSetPhaseImm = Dview(Row)("Command_code").ToString().Trim() + " "

        Row = Dview.Find("cmdSetVolLimPeakHigh")
        cmdSetVolLimPeakHigh = Dview(Row)("Command_code").ToString().Trim() + " "

        Row = Dview.Find("cmdSetVolLimPeakLow")
        cmdSetVolLimPeakLow = Dview(Row)("Command_code").ToString().Trim() + " "

        Row = Dview.Find("cmdSetVolRange")
        cmdSetVolRange = Dview(Row)("Command_code").ToString().Trim() + " "

        '查询指令
        cmdQryCurrLimRms = cmdSetCurrLimRms.Trim() + "?"

        cmdQryCurrLimPeakHigh = cmdSetCurrLimPeakHigh.Trim() + "?"

        cmdQryCurrLimPeakLow = cmdSetCurrLimPeakLow.Trim() + "?"

        cmdQryVolImm = cmdSetVolImm.Trim() + "?"

        cmdQryFreqImm = cmdSetFreqImm.Trim() + "?"

        cmdQryFreqLimHigh = cmdSetFreqLimHigh.Trim() + "?"

        cmdQryFreqLimLow = cmdSetFreqLimLow.Trim() + "?"

        cmdQryWave = cmdSetWave.Trim() + "?"

        cmdQryPhaseImm = cmdSetPhaseImm.Trim() + "?"

        cmdQryVolLimPeakHigh = cmdSetVolLimPeakHigh.Trim() + "?"

        cmdQryVolLimPeakLow = cmdSetVolLimPeakLow.Trim() + "?"

        ' Row still holds the cmdSetVolRange lookup from the line above, so no other Find may be
        ' inserted between that lookup and this line. This query must also stay after that lookup.
        cmdQryVolRange = Dview(Row)("Command_code").ToString().Trim() + "?"


    End Sub

    '******************************User define methods  **************************************  '
    Public Sub InitAPSCmd()
        'EC 简化指令
        cmdSetWave = "FUNC "
        ' Every query in this method is derived from the set string just assigned, so each pair
        ' must stay in set-then-query order.
        cmdQryWave = cmdSetWave.Trim + "?"

        cmdSetMode = ":MODE "
        cmdQryMode = cmdSetMode.Trim + "?"

        cmdSetPhaseStarImm = ":PHAS:START "
        cmdQryPhaseStarImm = cmdSetPhaseStarImm.Trim + "?"

        ' This is built from the trimmed start header, so it yields ":PHAS:START:STAT " and its
        ' query ":PHAS:START:STAT?". It must therefore follow the assignment of
        ' cmdSetPhaseStarImm.
        cmdSetPhaseStarEnable = cmdSetPhaseStarImm.Trim + ":STAT "
        cmdQryPhaseStarEnable = cmdSetPhaseStarEnable.Trim + "?"

        ' The untrimmed header keeps its space, so the full commands are ":PHAS:START:STAT FIXED"
        ' and ":PHAS:START:STAT FREE". Nothing is appended to them.
        cmdSetPhaseStarEnableOn = cmdSetPhaseStarEnable + "FIXED"
        cmdSetPhaseStarEnableOff = cmdSetPhaseStarEnable + "FREE"

        cmdSetPhaseStopImm = ":PHAS:STOP "
        cmdQryPhaseStopImm = cmdSetPhaseStopImm.Trim + "?"

        ' This follows the same pattern as the start phase: ":PHAS:STOP:STAT ",
        ' ":PHAS:STOP:STAT?", then FIXED or FREE.
        cmdSetPhaseStopEnable = cmdSetPhaseStopImm.Trim + ":STAT "
        cmdQryPhaseStopEnable = cmdSetPhaseStopEnable.Trim + "?"

        cmdSetPhaseStopEnableOn = cmdSetPhaseStopEnable + "FIXED"
        cmdSetPhaseStopEnableOff = cmdSetPhaseStopEnable + "FREE"

        cmdSetCurrLimPeakHigh = ":CURR:LIM:PEAK:HIGH "
        cmdQryCurrLimPeakHigh = cmdSetCurrLimPeakHigh.Trim + "?"

        cmdSetCurrLimPeakLow = ":CURR:LIM:PEAK:LOW "
        cmdQryCurrLimPeakLow = cmdSetCurrLimPeakLow.Trim + "?"

        cmdSetCurrLimRms = ":CURR:LIM:RMS " 'Modify from "CURR:LIM:RMS MODE FIXED","CURR:LIM:RMS MODE UNLIMT"
        cmdQryCurrLimRms = cmdSetCurrLimRms.Trim + "?"

        cmdSetVolLimPeakHigh = ":VOLT:LIM:HIGH " ':VOLT:LIM:HIGH 5
        cmdQryVolLimPeakHigh = cmdSetVolLimPeakHigh.Trim + "?"

        cmdSetVolLimPeakLow = ":VOLT:LIM:LOW "
        cmdQryVolLimPeakLow = cmdSetVolLimPeakLow.Trim + "?"

        cmdSetVolLimRms = ":VOLT:LIM:RMS " ':VOLT:LIM:RMS MODE FIXED
        cmdQryVolLimRms = cmdSetVolLimRms.Trim + "?"

        cmdSetVolLimVpp = ":VOLT:LIM:PEAK " ':VOLT:LIM:PEAK MODE FIXED
        cmdQryVolLimVpp = cmdSetVolLimVpp.Trim + "?"

        cmdSetVolRange = ":VOLT:RANG "
        cmdQryVolRange = cmdSetVolRange.Trim + "?"

        cmdSetVolImm = ":VOLT "
        cmdQryVolImm = cmdSetVolImm.Trim + "?"


        cmdSetDcVolImm = ":VOLT:OFFS " 'Modify from "DCVolt ", ":OUTP:OFFS vol" 20180412
        cmdQryDcVolImm = cmdSetDcVolImm.Trim + "?"

        cmdSetFreqLimHigh = ":FREQ:LIM:HIGH " ': FREQ:LIM:HIGH 1000HZ
        cmdQryFreqLimHigh = cmdSetFreqLimHigh.Trim + "?"

        cmdSetFreqLimLow = ":FREQ:LIM:LOW "
        cmdQryFreqLimLow = cmdSetFreqLimLow.Trim + "?"

        cmdSetFreqImm = ":FREQ:IMM "
        cmdQryFreqImm = cmdSetFreqImm.Trim + "?"

        cmdQryMemStatus = ":STAT:WARN?"

        cmdSetCurrLimRmsMode = ":CURR:LIM:RMS:MODE " 'MODE MODE{S|T} [(@LIST]
        cmdSetCurrLimPeakMode = ":CURR:LIM:PEAK:MODE "
        cmdSetCurrLimRmsTime = ":CURR:LIM:RMS:TIME "
        cmdSetCurrLimPeakTime = ":CURR:LIM:PEAK:TIME " 'TIME <time>
        cmdQryCurrLimRmsMode = cmdSetCurrLimRmsMode.Trim + "?"
        cmdQryCurrLimPeakMode = cmdSetCurrLimPeakMode.Trim + "?"
        cmdQryCurrLimRmsTime = cmdSetCurrLimRmsTime.Trim + "?"
        cmdQryCurrLimPeakTime = cmdSetCurrLimPeakTime.Trim + "?"

        cmdSetOutputFreq = "MEAS:FREQuency "
        cmdQryOutputFreq = "MEAS:FREQuency?" 'Bug4454 20150818
        ' The minimum and maximum are queried with the MIN or MAX argument before "?", not by
        ' appending "?" to the set header.
        cmdQryOutputFreqMin = ":FREQuency MIN?" 'Verify ECNew 20150818
        cmdQryOutputFreqMax = ":FREQuency MAX?" 'Verify ECNew 20150818

        ' InitPswCmd assigns "OUTP " and "OUTP?" to these same two fields, so whichever
        ' initializer runs last wins.
        cmdSetOutp = ":OUTP:STAT "
        cmdQryOutp = cmdSetOutp.Trim + "?"

        cmdQrySeqCond = "SEQ:COND?" 'Modify from "SYST:CONF:MODE?" 20180410
        cmdQrySimCond = "SIM:COND?"

        cmdSetSeqCond = "SYST:CONF SEQ" 'modify from ":MODE SEQ" 20180410
        cmdSetSimCond = "SYST:CONF SIM"

    End Sub


    ''' <summary>
    ''' Uses a different query style from InitAPSCmd: the MAX or MIN argument follows the "?", as in
    ''' "VOLT? MAX".
    ''' </summary>
    Public Sub InitPswCmd()
        'OK 简化指定
        cmdQryInf = "SYST:INF?"

        cmdQryVoltMax = "VOLT? MAX"
        cmdQryVoltMin = "VOLT? MIN"
        cmdQryVolt = "VOLT?"

        cmdQryCurrMax = "CURR? MAX"
        cmdQryCurrMin = "CURR? MIN"
        cmdQryCurr = "CURR?"

        cmdQryVoltProtMax = "VOLT:PROT? MAX"
        cmdQryVoltProtMin = "VOLT:PROT? MIN"
        cmdQryVoltProt = "VOLT:PROT?"

        cmdQryCurrProtMax = "CURR:PROT? MAX"
        cmdQryCurrProtMin = "CURR:PROT? MIN"
        cmdQryCurrProt = "CURR:PROT?"

        cmdQryResMax = "RES? MAX"
        cmdQryResMin = "RES? MIN"
        cmdQryRes = "RES?"

        cmdQryOutpMode = "OUTPut:MODE?"

        cmdQryVoltSlewRisMax = "VOLT:SLEW:RIS? MAX"
        cmdQryVoltSlewRisMin = "VOLT:SLEW:RIS? MIN"
        cmdQryVoltSlewRis = "VOLT:SLEW:RIS?"

        cmdQryVoltSlewFallMax = "VOLT:SLEW:FALL? MAX"
        cmdQryVoltSlewFallMin = "VOLT:SLEW:FALL? MIN"
        cmdQryVoltSlewFall = "VOLT:SLEW:FALL?"

        cmdQryCurrSlewRisMax = "CURR:SLEW:RIS? MAX"
        cmdQryCurrSlewRisMin = "CURR:SLEW:RIS? MIN"
        cmdQryCurrSlewRis = "CURR:SLEW:RIS?"

        cmdQryCurrSlewFallMax = "CURR:SLEW:FALL? MAX"
        cmdQryCurrSlewFallMin = "CURR:SLEW:FALL? MIN"
        cmdQryCurrSlewFall = "CURR:SLEW:FALL?"

        cmdQryDelOff = "OUTP:DEL:OFF?"
        cmdQryDelOn = "OUTP:DEL:ON?"

        cmdQryConfBleederStat = "SYST:CONF:BLE:STAT?"
        cmdQryConfBeepStat = "SYST:CONF:BEEP:STAT?"

        cmdQryOutp = "OUTP?"

        cmdQryConfVoltCtrl = "SYST:CONF:VOLT:CONT?"
        cmdQryConfCurrCtrl = "SYST:CONF:CURR:CONT?"

        cmdQryConfOutpPon = "SYST:CONF:OUTP:PON?"
        cmdQryConfMsl = "SYST:CONF:MSL?"

        cmdQryConfBtrProt = "SYST:CONF:BTR:PROT?"
        cmdQryConfOutpExtMode = "SYST:CONF:OUTP:EXT:MODE?"

        cmdQryCommGpibAddr = "SYST:COMM:GPIB:ADDR?"

        cmdQryCommLanMac = "SYST:COMM:LAN:MAC?"

        cmdQryCommLanHost = "SYST:COMM:LAN:HOST?"

        cmdQryCommLanDhcp = "SYST:COMM:LAN:DHCP?"
        cmdQryCommLanIpad = "SYST:COMM:LAN:IPAD?"
        cmdQryCommLanSmas = "SYST:COMM:LAN:SMAS?"

        cmdQryCommLanGate = "SYST:COMM:LAN:GATE?"
        cmdQryCommLanDns = "SYST:COMM:LAN:DNS?"

        ' The LAN, SOCK and WEB query variants differ only in the argument after "ENAB?".
        cmdQryCommEnableLan = "SYST:COMM:ENAB? LAN"
        cmdQryCommEnableSock = "SYST:COMM:ENAB? SOCK"
        cmdQryCommEnableWeb = "SYST:COMM:ENAB? WEB"

        cmdQryCommLanWebPact = "SYST:COMM:LAN:WEB:PACT?"
        cmdQryCommLanWebPass = "SYST:COMM:LAN:WEB:PASS?"

        cmdSetInf = "SYST:INF "

        ' The Max and Min variants already carry their argument and are sent as complete commands.
        ' Only the plain forms end in a space for a value to be appended.
        cmdSetVoltMax = "VOLT  MAX"
        cmdSetVoltMin = "VOLT  MIN"
        cmdSetVolt = "VOLT "

        cmdSetCurrMax = "CURR  MAX"
        cmdSetCurrMin = "CURR  MIN"
        cmdSetCurr = "CURR "

        cmdSetVoltProtMax = "VOLT:PROT  MAX"
        cmdSetVoltProtMin = "VOLT:PROT  MIN"
        cmdSetVoltProt = "VOLT:PROT "

        cmdSetCurrProtMax = "CURR:PROT  MAX"
        cmdSetCurrProtMin = "CURR:PROT  MIN"
        cmdSetCurrProt = "CURR:PROT "

        cmdSetResMax = "RES  MAX"
        cmdSetResMin = "RES  MIN"
        cmdSetRes = "RES "

        cmdSetOutpMode = "OUTP:MODE "

        cmdSetVoltSlewRisMax = "VOLT:SLEW:RIS  MAX"
        cmdSetVoltSlewRisMin = "VOLT:SLEW:RIS  MIN"
        cmdSetVoltSlewRis = "VOLT:SLEW:RIS "

        cmdSetVoltSlewFallMax = "VOLT:SLEW:FALL  MAX"
        cmdSetVoltSlewFallMin = "VOLT:SLEW:FALL  MIN"
        cmdSetVoltSlewFall = "VOLT:SLEW:FALL "

        cmdSetCurrSlewRisMax = "CURR:SLEW:RIS  MAX"
        cmdSetCurrSlewRisMin = "CURR:SLEW:RIS  MIN"
        cmdSetCurrSlewRis = "CURR:SLEW:RIS "

        cmdSetCurrSlewFallMax = "CURR:SLEW:FALL  MAX"
        cmdSetCurrSlewFallMin = "CURR:SLEW:FALL  MIN"
        cmdSetCurrSlewFall = "CURR:SLEW:FALL "

        cmdSetDelOff = "OUTP:DEL:OFF "
        cmdSetDelOn = "OUTP:DEL:ON "

        cmdSetConfBleederStat = "SYST:CONF:BLE:STAT "
        cmdSetConfBeepStat = "SYST:CONF:BEEP:STAT "

        cmdSetOutp = "OUTP "

        cmdSetConfVoltCtrl = "SYST:CONF:VOLT:CONT "
        cmdSetConfCurrCtrl = "SYST:CONF:CURR:CONT "

        cmdSetConfOutpPon = "SYST:CONF:OUTP:PON "
        cmdSetConfMsl = "SYST:CONF:MSL "

        cmdSetConfBtrProt = "SYST:CONF:BTR:PROT "
        cmdSetConfOutpExtMode = "SYST:CONF:OUTP:EXT:MODE "

        cmdSetCommGpibAddr = "SYST:COMM:GPIB:ADDR "
        cmdSetCommLanMac = "SYST:COMM:LAN:MAC "
        cmdSetCommLanHost = "SYST:COMM:LAN:HOST "
        cmdSetCommLanDhcp = "SYST:COMM:LAN:DHCP "
        cmdSetCommLanIpad = "SYST:COMM:LAN:IPAD "
        cmdSetCommLanSmas = "SYST:COMM:LAN:SMAS "
        cmdSetCommLanGate = "SYST:COMM:LAN:GATE "
        cmdSetCommLanDns = "SYST:COMM:LAN:DNS "

        cmdSetCommEnableLan = "SYST:COMM:ENAB "
        cmdSetCommEnableSock = "SYST:COMM:ENAB  SOCK"
        cmdSetCommEnableWeb = "SYST:COMM:ENAB  WEB"

        cmdSetCommLanWebPact = "SYST:COMM:LAN:WEB:PACT "
        cmdSetCommLanWebPass = "SYST:COMM:LAN:WEB:PASS "

    End Sub

#End Region

#Region "功能：Get Firmware Version from *IDN? response"

    ''' <summary>
    ''' Returns the first two dot-separated parts of the fourth comma-separated field of an *IDN?
    ''' reply. It returns "" when the reply does not contain "DALVIREN". For example, a fourth field of
    ''' "1.05.002" gives "1.05".
    ''' </summary>
    Public Function GetFirmVer(ByVal sIDN As String) As String

        Dim sSplit() As String
        Dim sTemp() As String

        Dim sVersionTail As String
        Dim RetVer As String = ""

        ' InStr is 1-based and returns 0 when the text is absent, so "> 0" means "DALVIREN" occurs
        ' anywhere in the reply.
        If (InStr(sIDN, "DALVIREN") > 0) Then

            sSplit = sIDN.Split(","c)
            ' This needs at least four comma-separated fields, because index 3 is the fourth
            ' field.
            sVersionTail = sSplit(3)
            ' The version field must contain at least one dot, or sTemp(1) below is out of range.
            sTemp = sVersionTail.Split("."c)

            ' The line feed is stripped only from the second part. A reply such as "1.05\n"
            ' becomes "1.05", while anything after a second dot is dropped.
            RetVer = sTemp(0) & "." & sTemp(1).Replace(vbLf, "") 'Added to remove the end characters

        End If

        Return RetVer

    End Function

#End Region

#Region "功能：Get Device Name from *IDN? response"

    ''' <summary>
    ''' Returns the second comma-separated field of an *IDN? reply, or "" when the reply does not
    ''' contain "DALVIREN". For example, "maker,MODEL,serial,1.05" gives "MODEL".
    ''' </summary>
    Public Function GetDeviceName(ByVal sIDN As String) As String

        Dim sSplit() As String
        Dim RetDeviceName As String = ""


        If (InStr(sIDN, "DALVIREN") > 0) Then

            sSplit = sIDN.Split(","c)
            ' The field is returned untrimmed, so any spaces around the comma stay in the name. A
            ' reply with only two fields would also keep its trailing line feed.
            RetDeviceName = sSplit(1)

        End If

        Return RetDeviceName

    End Function

#End Region

End Module
