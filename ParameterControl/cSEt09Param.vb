Imports SystemDef
Imports SystemDef.SystemDefWrap.cSystemDef

''' <summary>
''' This class exposes one group of limit and alarm settings as editor entries, send strings and
''' setters. Each entry is keyed by the command string in gstrCmdSet09 at the item's SEt09 index.
''' </summary>
Public Class cSEt09Param
    ''' <summary>
    ''' Set only in New and never reassigned here. No member checks it for Nothing, so a Nothing
    ''' passed to New shows up as an exception on the first call that reads or writes a value.
    ''' </summary>
    Private mclsLimitParam As cLimitParam
    ''' <summary>
    ''' Every getter and setter reads and writes the cLimitParam passed here. This class holds no
    ''' values of its own.
    ''' </summary>
    Public Sub New(ByVal clsLimitParam As cLimitParam)
        mclsLimitParam = clsLimitParam
    End Sub

    ''' <summary>
    ''' This builds a Hashtable of editor entries keyed by command string. Each entry carries the
    ''' current value, its check state, and the allowed range, step and decimal places.
    ''' </summary>
    Public Function GetParam() As Hashtable
        Dim udtItemInfo As SystemDefWrap.cSystemDef.ITEM_INFO = SystemDefWrap.cSystemDef.ITEM_INFO.Init
        ' The result is built in place through the function name and returned when the function
        ' ends. Hashtable.Item replaces the value of an existing key, so if two SEt09 indexes had
        ' the same command text in gstrCmdSet09, the later block would overwrite the earlier
        ' entry.
        GetParam = New Hashtable

        ' MLF starts from a fresh Init, so its LimitParam stays whatever Init holds. Only
        ' strIdx(0) and CheckValue are filled in for this entry.
        udtItemInfo = SystemDefWrap.cSystemDef.ITEM_INFO.Init '多数位数
        ' MLF is a selection index kept in strIdx(0). It carries no numeric range.
        udtItemInfo.EditValue.strIdx(0) = mclsLimitParam.ValMLF
        ' CheckValue is the stored CHECK_VALUE for MLF, the record that the array overload of
        ' SetParam and SetRWBL write. The entry therefore shows the blind and selection state last
        ' set through those calls.
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.MLF)
        ' The key is the command text, the same text SetParam and SetRWBL look up in gstrCmdSet09.
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.MLF)) = udtItemInfo

        ' Resetting to Init here means the numeric entries start from the Init state, not from the
        ' MLF entry just stored.
        udtItemInfo = SystemDefWrap.cSystemDef.ITEM_INFO.Init '小数位数1位

        ' This one LIMIT_PARAM is reused for every entry below. Each block sets all four fields
        ' before it is assigned, so nothing from the previous entry leaks through. A new block
        ' must do the same.
        Dim udtLimitParam As SystemDefWrap.cSystemDef.LIMIT_PARAM
        ' MH1's floor is ML1's current value. With ML1 = 20.0, MH1 can be picked only from 20.0 to
        ' 100.0 in 0.1 steps. ValML1 is read once during this call, so a later change to ML1 shows
        ' in the range only after GetParam runs again.
        udtLimitParam.decMax = 100
        udtLimitParam.decMin = mclsLimitParam.ValML1
        udtLimitParam.decIncriment = 0.1
        udtLimitParam.intDecimalPlaces = 1

        ' The Dim without New followed by direct field writes means LIMIT_PARAM is a value type.
        ' This assignment therefore copies the four fields, and the rewrites for the next block do
        ' not reach this entry.
        udtItemInfo.LimitParam = udtLimitParam
        ' For one-decimal items, decParam is the stored value in display units, such as 12.3. It
        ' is not the tenths integer that GetParamSendFormat produces from it.
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValMH1
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.MH1)
        ' MH1 is inserted before ML1, but insertion order has no effect on lookup. The two entries
        ' are linked only through the ranges each one carries.
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.MH1)) = udtItemInfo

        ' The lower limit may go from 0 up to the upper limit's current value, never above it.
        udtLimitParam.decMax = mclsLimitParam.ValMH1
        ' Example: with ML1 = 20.0 and MH1 = 80.0, the MH1 entry allows 20.0 to 100.0 and this ML1
        ' entry allows 0 to 80.0. Each bound moves with the other item's stored value.
        udtLimitParam.decMin = 0
        udtLimitParam.decIncriment = 0.1
        udtLimitParam.intDecimalPlaces = 1

        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValML1
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.ML1)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.ML1)) = udtItemInfo

        ' Pairs 2 to 8 repeat the MH1/ML1 pattern. Each MHn runs from MLn up to 100, and each MLn
        ' runs from 0 up to MHn, all with step 0.1 and one decimal place.
        udtLimitParam.decMax = 100
        udtLimitParam.decMin = mclsLimitParam.ValML2
        udtLimitParam.decIncriment = 0.1
        udtLimitParam.intDecimalPlaces = 1

        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValMH2
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.MH2)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.MH2)) = udtItemInfo

        ' The ceiling comes from ValMH2 as stored at the moment of this call. A value set through
        ' SetParam afterwards is reflected only by a fresh GetParam.
        udtLimitParam.decMax = mclsLimitParam.ValMH2
        udtLimitParam.decMin = 0
        udtLimitParam.decIncriment = 0.1
        udtLimitParam.intDecimalPlaces = 1

        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValML2
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.ML2)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.ML2)) = udtItemInfo

        ' The ceiling of 100 for each MHn is a literal repeated in every block. Changing it means
        ' editing all eight upper-limit blocks.
        udtLimitParam.decMax = 100
        udtLimitParam.decMin = mclsLimitParam.ValML3
        udtLimitParam.decIncriment = 0.1
        udtLimitParam.intDecimalPlaces = 1

        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValMH3
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.MH3)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.MH3)) = udtItemInfo

        udtLimitParam.decMax = mclsLimitParam.ValMH3
        udtLimitParam.decMin = 0
        udtLimitParam.decIncriment = 0.1
        udtLimitParam.intDecimalPlaces = 1

        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValML3
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.ML3)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.ML3)) = udtItemInfo

        udtLimitParam.decMax = 100
        udtLimitParam.decMin = mclsLimitParam.ValML4
        udtLimitParam.decIncriment = 0.1
        udtLimitParam.intDecimalPlaces = 1

        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValMH4
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.MH4)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.MH4)) = udtItemInfo

        udtLimitParam.decMax = mclsLimitParam.ValMH4
        udtLimitParam.decMin = 0
        udtLimitParam.decIncriment = 0.1
        udtLimitParam.intDecimalPlaces = 1

        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValML4
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.ML4)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.ML4)) = udtItemInfo

        udtLimitParam.decMax = 100
        udtLimitParam.decMin = mclsLimitParam.ValML5
        udtLimitParam.decIncriment = 0.1
        udtLimitParam.intDecimalPlaces = 1

        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValMH5
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.MH5)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.MH5)) = udtItemInfo

        udtLimitParam.decMax = mclsLimitParam.ValMH5
        udtLimitParam.decMin = 0
        udtLimitParam.decIncriment = 0.1
        udtLimitParam.intDecimalPlaces = 1

        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValML5
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.ML5)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.ML5)) = udtItemInfo

        udtLimitParam.decMax = 100
        udtLimitParam.decMin = mclsLimitParam.ValML6
        udtLimitParam.decIncriment = 0.1
        udtLimitParam.intDecimalPlaces = 1

        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValMH6
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.MH6)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.MH6)) = udtItemInfo

        udtLimitParam.decMax = mclsLimitParam.ValMH6
        udtLimitParam.decMin = 0
        udtLimitParam.decIncriment = 0.1
        udtLimitParam.intDecimalPlaces = 1

        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValML6
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.ML6)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.ML6)) = udtItemInfo

        ' Example: with MH7 = 100.0 and ML7 = 100.0, the MH7 range is 100.0 to 100.0 and the ML7
        ' range is 0 to 100.0. The upper limit then has only one allowed value.
        udtLimitParam.decMax = 100
        udtLimitParam.decMin = mclsLimitParam.ValML7
        udtLimitParam.decIncriment = 0.1
        udtLimitParam.intDecimalPlaces = 1

        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValMH7
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.MH7)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.MH7)) = udtItemInfo

        udtLimitParam.decMax = mclsLimitParam.ValMH7
        udtLimitParam.decMin = 0
        udtLimitParam.decIncriment = 0.1
        udtLimitParam.intDecimalPlaces = 1

        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValML7
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.ML7)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.ML7)) = udtItemInfo

        udtLimitParam.decMax = 100
        udtLimitParam.decMin = mclsLimitParam.ValML8
        udtLimitParam.decIncriment = 0.1
        udtLimitParam.intDecimalPlaces = 1

        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValMH8
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.MH8)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.MH8)) = udtItemInfo

        udtLimitParam.decMax = mclsLimitParam.ValMH8
        udtLimitParam.decMin = 0
        udtLimitParam.decIncriment = 0.1
        udtLimitParam.intDecimalPlaces = 1

        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValML8
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.ML8)
        ' ML8 is the last cross-linked entry. Every entry after it uses fixed ranges that do not
        ' depend on other stored values.
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.ML8)) = udtItemInfo

        ' CM1 has a fixed range of 0 to 50.0, not tied to any other value.
        udtLimitParam.decMax = 50
        udtLimitParam.decMin = 0
        udtLimitParam.decIncriment = 0.1
        udtLimitParam.intDecimalPlaces = 1

        ' CM1 continues from the ITEM_INFO used by the ML8 block, with only LimitParam, decParam
        ' and CheckValue replaced. Any other field keeps what that block left.
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValCM1
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.CM1)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.CM1)) = udtItemInfo


        ' ITEM_INFO starts from Init again. OH1 to OHB then share one 0 to 100.0 range, and each
        ' changes only its value and check state.
        udtItemInfo = SystemDefWrap.cSystemDef.ITEM_INFO.Init

        ' Example: ValOH1 = 45.6 lies in this 0 to 100.0 range, shows as 45.6, and is sent by
        ' GetParamSendFormat as "00456".
        udtLimitParam.decMax = 100
        udtLimitParam.decMin = 0
        udtLimitParam.decIncriment = 0.1
        udtLimitParam.intDecimalPlaces = 1

        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValOH1
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.OH1)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.OH1)) = udtItemInfo

        ' OH2 to OHB keep the LimitParam set for OH1.
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValOH2
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.OH2)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.OH2)) = udtItemInfo

        udtItemInfo.EditValue.decParam = mclsLimitParam.ValOH3
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.OH3)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.OH3)) = udtItemInfo

        udtItemInfo.EditValue.decParam = mclsLimitParam.ValOH4
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.OH4)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.OH4)) = udtItemInfo

        udtItemInfo.EditValue.decParam = mclsLimitParam.ValOH5
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.OH5)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.OH5)) = udtItemInfo

        udtItemInfo.EditValue.decParam = mclsLimitParam.ValOH6
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.OH6)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.OH6)) = udtItemInfo

        udtItemInfo.EditValue.decParam = mclsLimitParam.ValOH7
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.OH7)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.OH7)) = udtItemInfo

        udtItemInfo.EditValue.decParam = mclsLimitParam.ValOH8
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.OH8)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.OH8)) = udtItemInfo

        udtItemInfo.EditValue.decParam = mclsLimitParam.ValOH9
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.OH9)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.OH9)) = udtItemInfo

        udtItemInfo.EditValue.decParam = mclsLimitParam.ValOHA
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.OHA)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.OHA)) = udtItemInfo

        ' OHB is the last of the eleven OH entries (OH1 to OH9, OHA, OHB), all sharing the
        ' LimitParam assigned for OH1.
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValOHB
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.OHB)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.OHB)) = udtItemInfo

        ' Resetting to Init before the AH group keeps the last OH entry's state out of the
        ' starting point. decParam and CheckValue are overwritten for each AH item anyway before
        ' it is stored.
        udtItemInfo = SystemDefWrap.cSystemDef.ITEM_INFO.Init

        ' AH1 to AHB share a range of 0 to 30.0.
        udtLimitParam.decMax = 30
        udtLimitParam.decMin = 0
        udtLimitParam.decIncriment = 0.1
        udtLimitParam.intDecimalPlaces = 1

        ' With a 30.0 ceiling, the largest string this group can produce in GetParamSendFormat is
        ' "00300".
        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValAH1
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.AH1)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.AH1)) = udtItemInfo

        udtItemInfo.EditValue.decParam = mclsLimitParam.ValAH2
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.AH2)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.AH2)) = udtItemInfo

        udtItemInfo.EditValue.decParam = mclsLimitParam.ValAH3
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.AH3)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.AH3)) = udtItemInfo

        udtItemInfo.EditValue.decParam = mclsLimitParam.ValAH4
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.AH4)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.AH4)) = udtItemInfo

        udtItemInfo.EditValue.decParam = mclsLimitParam.ValAH5
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.AH5)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.AH5)) = udtItemInfo

        udtItemInfo.EditValue.decParam = mclsLimitParam.ValAH6
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.AH6)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.AH6)) = udtItemInfo

        udtItemInfo.EditValue.decParam = mclsLimitParam.ValAH7
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.AH7)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.AH7)) = udtItemInfo

        udtItemInfo.EditValue.decParam = mclsLimitParam.ValAH8
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.AH8)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.AH8)) = udtItemInfo

        udtItemInfo.EditValue.decParam = mclsLimitParam.ValAH9
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.AH9)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.AH9)) = udtItemInfo

        udtItemInfo.EditValue.decParam = mclsLimitParam.ValAHA
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.AHA)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.AHA)) = udtItemInfo

        udtItemInfo.EditValue.decParam = mclsLimitParam.ValAHB
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.AHB)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.AHB)) = udtItemInfo

        udtItemInfo = SystemDefWrap.cSystemDef.ITEM_INFO.Init   'AHC

        ' AHC has a floor of 0.1 instead of 0, so it can't be set to zero in the editor.
        udtLimitParam.decMax = 30
        udtLimitParam.decMin = 0.1
        udtLimitParam.decIncriment = 0.1
        udtLimitParam.intDecimalPlaces = 1

        udtItemInfo.LimitParam = udtLimitParam
        ' Example: ValAHC = 0.1 is the smallest value this editor entry offers, and it is sent as
        ' "00001".
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValAHC
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.AHC)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.AHC)) = udtItemInfo

        udtItemInfo = SystemDefWrap.cSystemDef.ITEM_INFO.Init   'OU1

        ' OU1 and OU2 share a range of 0 to 549.9. Scaled by ten, that is at most 5499, still five
        ' digits.
        udtLimitParam.decMax = 549.9
        udtLimitParam.decMin = 0
        udtLimitParam.decIncriment = 0.1
        udtLimitParam.intDecimalPlaces = 1

        udtItemInfo.LimitParam = udtLimitParam
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValOU1
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.OU1)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.OU1)) = udtItemInfo

        ' Only decParam and CheckValue change here, so OU2 keeps the 0 to 549.9 LimitParam set for
        ' OU1.
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValOU2
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.OU2)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.OU2)) = udtItemInfo

        udtItemInfo = SystemDefWrap.cSystemDef.ITEM_INFO.Init   'OTM

        ' OTM and OT2 are whole numbers from 0 to 3600 in steps of 1. They are sent without
        ' scaling.
        udtLimitParam.decMax = 3600
        udtLimitParam.decMin = 0
        udtLimitParam.decIncriment = 1
        udtLimitParam.intDecimalPlaces = 0

        udtItemInfo.LimitParam = udtLimitParam
        ' A step of 1 with zero decimal places means the editor offers only whole numbers, such as
        ' 3600 but not 3599.5.
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValOTM
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.OTM)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.OTM)) = udtItemInfo

        ' OT2 keeps the 0 to 3600 integer range set for OTM.
        udtItemInfo.EditValue.decParam = mclsLimitParam.ValOT2
        udtItemInfo.CheckValue = mclsLimitParam.SEt09ParamRWBL(SystemDefWrap.cSystemDef.SEt09.OT2)
        GetParam.Item(gstrCmdSet09(SystemDefWrap.cSystemDef.SEt09.OT2)) = udtItemInfo

    End Function
    ''' <summary>
    ''' This returns one fixed-pattern string per SEt09 item, placed at the index equal to that
    ''' item's SEt09 value, so strParam(i) pairs with gstrCmdSet09(i). The array is rebuilt from the
    ''' current cLimitParam values on every call and keeps no state between calls.
    ''' </summary>
    Public Function GetParamSendFormat() As String()
        ' The array length is the number of SEt09 names. Indexing by enum value therefore assumes
        ' SEt09 runs from 0 to count - 1 with no gaps.
        Dim intMaxIndexData As Integer = [Enum].GetNames(GetType(SystemDefWrap.cSystemDef.SEt09)).Length - 1
        ' Declaring strParam(n) gives n + 1 elements (0 to n), so subtracting 1 above leaves
        ' exactly one slot per SEt09 name. A name with no assignment below would stay Nothing.
        Dim strParam(intMaxIndexData) As String
        ' MLF is a selection index and is sent as is, without the ×10 scaling.
        strParam(SystemDefWrap.cSystemDef.SEt09.MLF) = Format(mclsLimitParam.ValMLF, "00000")
        ' A one-decimal value goes out as tenths padded to five digits: 12.3 × 10 = 123, sent as
        ' "00123". Format rounds the Double product to a whole number, so a product such as
        ' 122.9999 still gives "00123". The largest range here is 549.9, which gives "05499", so
        ' every value fits five digits.
        strParam(SystemDefWrap.cSystemDef.SEt09.MH1) = Format(CDbl(mclsLimitParam.ValMH1) * 10, "00000")
        ' ML1 follows the same tenths rule: 0.1 becomes "00001" and 0 becomes "00000".
        strParam(SystemDefWrap.cSystemDef.SEt09.ML1) = Format(CDbl(mclsLimitParam.ValML1) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.MH2) = Format(CDbl(mclsLimitParam.ValMH2) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.ML2) = Format(CDbl(mclsLimitParam.ValML2) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.MH3) = Format(CDbl(mclsLimitParam.ValMH3) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.ML3) = Format(CDbl(mclsLimitParam.ValML3) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.MH4) = Format(CDbl(mclsLimitParam.ValMH4) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.ML4) = Format(CDbl(mclsLimitParam.ValML4) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.MH5) = Format(CDbl(mclsLimitParam.ValMH5) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.ML5) = Format(CDbl(mclsLimitParam.ValML5) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.MH6) = Format(CDbl(mclsLimitParam.ValMH6) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.ML6) = Format(CDbl(mclsLimitParam.ValML6) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.MH7) = Format(CDbl(mclsLimitParam.ValMH7) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.ML7) = Format(CDbl(mclsLimitParam.ValML7) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.MH8) = Format(CDbl(mclsLimitParam.ValMH8) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.ML8) = Format(CDbl(mclsLimitParam.ValML8) * 10, "00000")
        ' CM1 is always sent as "00000"; ValCM1 does not affect the output.
        strParam(SystemDefWrap.cSystemDef.SEt09.CM1) = "00000"

        ' The five-digit width holds only inside the editor ranges. A negative value keeps its
        ' sign (-1.5 gives "-00015"), and 10000.0 or more gives six digits. SetParam stores values
        ' without range checks.
        strParam(SystemDefWrap.cSystemDef.SEt09.OH1) = Format(CDbl(mclsLimitParam.ValOH1) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.OH2) = Format(CDbl(mclsLimitParam.ValOH2) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.OH3) = Format(CDbl(mclsLimitParam.ValOH3) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.OH4) = Format(CDbl(mclsLimitParam.ValOH4) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.OH5) = Format(CDbl(mclsLimitParam.ValOH5) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.OH6) = Format(CDbl(mclsLimitParam.ValOH6) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.OH7) = Format(CDbl(mclsLimitParam.ValOH7) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.OH8) = Format(CDbl(mclsLimitParam.ValOH8) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.OH9) = Format(CDbl(mclsLimitParam.ValOH9) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.OHA) = Format(CDbl(mclsLimitParam.ValOHA) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.OHB) = Format(CDbl(mclsLimitParam.ValOHB) * 10, "00000")

        strParam(SystemDefWrap.cSystemDef.SEt09.AH1) = Format(CDbl(mclsLimitParam.ValAH1) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.AH2) = Format(CDbl(mclsLimitParam.ValAH2) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.AH3) = Format(CDbl(mclsLimitParam.ValAH3) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.AH4) = Format(CDbl(mclsLimitParam.ValAH4) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.AH5) = Format(CDbl(mclsLimitParam.ValAH5) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.AH6) = Format(CDbl(mclsLimitParam.ValAH6) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.AH7) = Format(CDbl(mclsLimitParam.ValAH7) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.AH8) = Format(CDbl(mclsLimitParam.ValAH8) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.AH9) = Format(CDbl(mclsLimitParam.ValAH9) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.AHA) = Format(CDbl(mclsLimitParam.ValAHA) * 10, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.AHB) = Format(CDbl(mclsLimitParam.ValAHB) * 10, "00000")

        ' AHC is formatted exactly like the AH group. Its 0.1 floor lives only in the GetParam
        ' entry.
        strParam(SystemDefWrap.cSystemDef.SEt09.AHC) = Format(CDbl(mclsLimitParam.ValAHC) * 10, "00000")

        ' Each string is written by index, not position. Placing OTM between OU1 and OU2 here has
        ' no effect on where each string lands.
        strParam(SystemDefWrap.cSystemDef.SEt09.OU1) = Format(CDbl(mclsLimitParam.ValOU1) * 10, "00000")
        ' OTM and OT2 are whole numbers and are not scaled: 3600 is sent as "03600".
        strParam(SystemDefWrap.cSystemDef.SEt09.OTM) = Format(mclsLimitParam.ValOTM, "00000")
        strParam(SystemDefWrap.cSystemDef.SEt09.OU2) = Format(CDbl(mclsLimitParam.ValOU2) * 10, "00000")
        ' Like OTM, OT2 is formatted as a whole number, so 90 gives "00090".
        strParam(SystemDefWrap.cSystemDef.SEt09.OT2) = Format(mclsLimitParam.ValOT2, "00000")

        Return strParam
    End Function
    ''' <summary>
    ''' This returns 1 when strCommand is an SEt09 command and 0 otherwise. An unknown command gives
    ''' IndexOf -1, which falls to Case Else. No range check is made here, so the limits GetParam
    ''' builds are not enforced on this path.
    ''' </summary>
    Public Function SetParam(ByVal strCommand As String, ByVal decValue As Decimal) As Integer

        ' Array.IndexOf matches the whole command text exactly, case included, and returns the
        ' first match or -1. The position is then compared with SEt09 values, which relies on
        ' gstrCmdSet09 listing the commands in SEt09 order.
        Dim intIndex As Integer = Array.IndexOf(gstrCmdSet09, strCommand)
        ' Starting at 1 means any matched Case keeps the success result. Only Case Else clears it.
        Dim intRet As Integer = 1      'デフォルト:Setコマンドは必ず１行。

        ' Each Case stores decValue unchanged. Unlike the array overload, no 0.1 factor is
        ' applied, so this path expects display units (12.3, not 123).
        Select Case intIndex
            Case SystemDefWrap.cSystemDef.SEt09.MLF
                ' This decimal path also sets the MLF selection index without the intComboIndex =
                ' 0 test that the combo overload applies.
                mclsLimitParam.ValMLF = decValue
            Case SystemDefWrap.cSystemDef.SEt09.MH1
                mclsLimitParam.ValMH1 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.ML1
                mclsLimitParam.ValML1 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.MH2
                mclsLimitParam.ValMH2 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.ML2
                mclsLimitParam.ValML2 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.MH3
                mclsLimitParam.ValMH3 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.ML3
                mclsLimitParam.ValML3 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.MH4
                mclsLimitParam.ValMH4 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.ML4
                mclsLimitParam.ValML4 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.MH5
                mclsLimitParam.ValMH5 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.ML5
                mclsLimitParam.ValML5 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.MH6
                mclsLimitParam.ValMH6 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.ML6
                mclsLimitParam.ValML6 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.MH7
                mclsLimitParam.ValMH7 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.ML7
                mclsLimitParam.ValML7 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.MH8
                mclsLimitParam.ValMH8 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.ML8
                mclsLimitParam.ValML8 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.CM1
                ' The value stored here is what GetParam shows in the CM1 entry.
                mclsLimitParam.ValCM1 = decValue

            Case SystemDefWrap.cSystemDef.SEt09.OH1
                mclsLimitParam.ValOH1 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.OH2
                mclsLimitParam.ValOH2 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.OH3
                mclsLimitParam.ValOH3 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.OH4
                mclsLimitParam.ValOH4 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.OH5
                mclsLimitParam.ValOH5 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.OH6
                mclsLimitParam.ValOH6 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.OH7
                mclsLimitParam.ValOH7 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.OH8
                mclsLimitParam.ValOH8 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.OH9
                mclsLimitParam.ValOH9 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.OHA
                ' OHA and OHB come after OH9, both in the SEt09 order used by gstrCmdSet09 and in
                ' this Select.
                mclsLimitParam.ValOHA = decValue
            Case SystemDefWrap.cSystemDef.SEt09.OHB
                mclsLimitParam.ValOHB = decValue


            Case SystemDefWrap.cSystemDef.SEt09.AH1
                mclsLimitParam.ValAH1 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.AH2
                mclsLimitParam.ValAH2 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.AH3
                mclsLimitParam.ValAH3 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.AH4
                mclsLimitParam.ValAH4 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.AH5
                mclsLimitParam.ValAH5 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.AH6
                mclsLimitParam.ValAH6 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.AH7
                mclsLimitParam.ValAH7 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.AH8
                mclsLimitParam.ValAH8 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.AH9
                mclsLimitParam.ValAH9 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.AHA
                mclsLimitParam.ValAHA = decValue
            Case SystemDefWrap.cSystemDef.SEt09.AHB
                mclsLimitParam.ValAHB = decValue

            Case SystemDefWrap.cSystemDef.SEt09.AHC
                mclsLimitParam.ValAHC = decValue

            Case SystemDefWrap.cSystemDef.SEt09.OU1
                mclsLimitParam.ValOU1 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.OTM
                ' OTM and OT2 also take decValue as given. A fractional value stored here is
                ' rounded to a whole number only when Format builds its send string.
                mclsLimitParam.ValOTM = decValue
            Case SystemDefWrap.cSystemDef.SEt09.OU2
                mclsLimitParam.ValOU2 = decValue
            Case SystemDefWrap.cSystemDef.SEt09.OT2
                mclsLimitParam.ValOT2 = decValue

            Case Else
                ' This case is reached for -1 (no match) and for any position equal to no listed
                ' SEt09 value. In both cases cLimitParam is left untouched.
                intRet = 0
        End Select
        Return intRet
    End Function
    ''' <summary>
    ''' This overload handles only combo 0 and only MLF. The selected index is stored as the MLF
    ''' value, the same number GetParam shows in strIdx(0) and GetParamSendFormat sends. Any other
    ''' combo or command returns 0 and changes nothing.
    ''' </summary>
    Public Function SetParam(ByVal strCommand As String, ByVal intComboIndex As Integer, ByVal intSelectedIndex As Integer) As Integer

        ' The lookup works as in the decimal overload, but only the MLF position leads to a
        ' change.
        Dim intIndex As Integer = Array.IndexOf(gstrCmdSet09, strCommand)
        Dim intRet As Integer = 1

        If intComboIndex = 0 Then
            Select Case intIndex
                Case SystemDefWrap.cSystemDef.SEt09.MLF
                    ' Example: choosing the third list item passes intSelectedIndex = 2, and
                    ' GetParamSendFormat then sends "00002" for MLF.
                    mclsLimitParam.ValMLF = intSelectedIndex
                Case Else
                    intRet = 0  '該当なし
            End Select
        Else
            intRet = 0  '該当なし
        End If

        Return intRet
    End Function
    ''' <summary>
    ''' strCommand, strData, intBlind and intExec are parallel arrays in the order the lines were
    ''' read. Every SEt09 command must appear in strCommand. If one is missing, IndexOf gives -1 and
    ''' intBlind(-1) throws. A duplicated command resolves to its first occurrence. This overload
    ''' always returns 1.
    ''' </summary>
    Public Function SetParam(ByVal strCommand() As String, ByVal strData() As String, _
                             ByVal intBlind() As Integer, ByVal intExec() As Integer, _
                             Optional ByVal intLoadFile As Integer = 0) As Integer
        ' The sizing matches GetParamSendFormat, so intIndex has one slot per SEt09 name and i
        ' steps through each SEt09 value in turn.
        Dim intMaxIndexData As Integer = [Enum].GetNames(GetType(SystemDefWrap.cSystemDef.SEt09)).Length - 1
        Dim udtCheckValue As SystemDefWrap.cSystemDef.CHECK_VALUE
        Dim intIndex(intMaxIndexData) As Integer
        ' This loop updates check state for every SEt09 item unconditionally. intExec and
        ' intLoadFile matter only to the value reads that follow.
        For i As Integer = 0 To intMaxIndexData

            udtCheckValue = SystemDefWrap.cSystemDef.CHECK_VALUE.Init
            ' The loop reads only positions; it doesn't reorder the arrays. From here on,
            ' intIndex(SEt09 value) is the position of that command in the input arrays.
            intIndex(i) = Array.IndexOf(strCommand, gstrCmdSet09(i))    'strData,intBlind,intExec()読込み順でコマンドをソート
            ' This reads the stored CHECK_VALUE and changes only intBlind and blnSelected, so its
            ' other fields keep their current values.
            udtCheckValue = mclsLimitParam.SEt09ParamRWBL(i)
            ' intBlind is copied as given, without the exact-1 test that is applied to intExec on
            ' the next step.
            udtCheckValue.intBlind = intBlind(intIndex(i))
            ' Only an exact 1 counts as selected; any other number clears the selection.
            udtCheckValue.blnSelected = IIf(intExec(intIndex(i)) = 1, True, False)
            ' The record is written back for every item, even when intExec is 0. Each call
            ' therefore replaces the blind flag and selection of every SEt09 item.
            mclsLimitParam.SEt09ParamRWBL(i) = udtCheckValue

        Next


        '以下、表示項目
        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.MLF)) = 1 OrElse intLoadFile = 1 Then
            ' With intLoadFile = 1, every value is applied whatever intExec says. Otherwise only
            ' items flagged 1 in intExec are changed. MLF is taken as a plain integer with no
            ' scaling.
            mclsLimitParam.ValMLF = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.MLF)))
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.MH1)) = 1 OrElse intLoadFile = 1 Then
            ' Device and file data for one-decimal items are whole numbers of tenths, so "00123"
            ' becomes 12.3. Text that CInt can't convert throws. Fields assigned before the
            ' failing one stay changed, because nothing is rolled back.
            mclsLimitParam.ValMH1 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.MH1))) * 0.1
        End If

        ' Example: "00205" becomes 205 × 0.1 = 20.5 for ML1. The product is a Double. CInt rounds
        ' fractional text to an integer first, taking halves to the even neighbour, so "204.5"
        ' gives 204 and then 20.4.
        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.ML1)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValML1 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.ML1))) * 0.1
        End If

        ' The loaded MH2 and ML2 are stored without being compared with each other. GetParam
        ' builds its cross-limits from whatever pair results.
        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.MH2)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValMH2 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.MH2))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.ML2)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValML2 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.ML2))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.MH3)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValMH3 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.MH3))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.ML3)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValML3 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.ML3))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.MH4)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValMH4 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.MH4))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.ML4)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValML4 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.ML4))) * 0.1
        End If

        ' Each block tests its own item's intExec entry through intIndex, so the input lines may
        ' arrive in any order.
        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.MH5)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValMH5 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.MH5))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.ML5)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValML5 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.ML5))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.MH6)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValMH6 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.MH6))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.ML6)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValML6 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.ML6))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.MH7)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValMH7 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.MH7))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.ML7)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValML7 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.ML7))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.MH8)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValMH8 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.MH8))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.ML8)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValML8 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.ML8))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.CM1)) = 1 OrElse intLoadFile = 1 Then
            ' CM1 is read back in tenths like the others, although GetParamSendFormat never sends
            ' its stored value.
            mclsLimitParam.ValCM1 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.CM1))) * 0.1
        End If

        ' The OH and AH groups use the same tenths rule: "00456" becomes 45.6 and "00300" becomes
        ' 30.0.
        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.OH1)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValOH1 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.OH1))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.OH2)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValOH2 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.OH2))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.OH3)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValOH3 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.OH3))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.OH4)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValOH4 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.OH4))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.OH5)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValOH5 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.OH5))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.OH6)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValOH6 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.OH6))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.OH7)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValOH7 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.OH7))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.OH8)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValOH8 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.OH8))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.OH9)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValOH9 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.OH9))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.OHA)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValOHA = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.OHA))) * 0.1
        End If
        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.OHB)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValOHB = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.OHB))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.AH1)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValAH1 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.AH1))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.AH2)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValAH2 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.AH2))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.AH3)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValAH3 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.AH3))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.AH4)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValAH4 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.AH4))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.AH5)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValAH5 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.AH5))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.AH6)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValAH6 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.AH6))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.AH7)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValAH7 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.AH7))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.AH8)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValAH8 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.AH8))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.AH9)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValAH9 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.AH9))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.AHA)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValAHA = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.AHA))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.AHB)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValAHB = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.AHB))) * 0.1
        End If

        ' A loaded "00000" stores 0 for AHC, below the 0.1 floor of its GetParam entry. No
        ' adjustment is made here.
        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.AHC)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValAHC = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.AHC))) * 0.1
        End If

        ' The largest in-range send string, "05499", comes back as 549.9, the ceiling of the OU
        ' editor range.
        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.OU1)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValOU1 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.OU1))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.OTM)) = 1 OrElse intLoadFile = 1 Then
            ' OTM and OT2 are whole numbers, so no 0.1 factor applies: "03600" becomes 3600.
            mclsLimitParam.ValOTM = CDec(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.OTM)))
        End If

        ' OU2 sits between OTM and OT2 here, as in GetParamSendFormat. The order matters only for
        ' which fields have already changed when a later conversion throws.
        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.OU2)) = 1 OrElse intLoadFile = 1 Then
            mclsLimitParam.ValOU2 = CInt(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.OU2))) * 0.1
        End If

        If intExec(intIndex(SystemDefWrap.cSystemDef.SEt09.OT2)) = 1 OrElse intLoadFile = 1 Then
            ' CDec keeps any fractional part of the text, so "90.5" stores 90.5 here, unlike the
            ' CInt-based reads above.
            mclsLimitParam.ValOT2 = CDec(strData(intIndex(SystemDefWrap.cSystemDef.SEt09.OT2)))
        End If



        ' This reuses slot 8 of intIndex for the position of the group-blind command "009"
        ' (gstrCmdBlind(8)) in the same input. It must stay after every value read above, because
        ' it overwrites that slot. The blind flag found there goes into SEtBlind(8). That command
        ' must also be present in strCommand, or intBlind(-1) throws.
        intIndex(8) = Array.IndexOf(strCommand, gstrCmdBlind(8))
        mclsLimitParam.SEtBlind(BLIND.IDX_SET09) = intBlind(intIndex(8))


        ' Missing commands and unconvertible text surface as exceptions from array indexing, CInt
        ' or CDec rather than through this result.
        Return 1
    End Function
    ''' <summary>
    ''' This replaces the whole CHECK_VALUE for the command, both blind and selection state. It
    ''' returns 1 when the command is known and 0 otherwise.
    ''' </summary>
    Public Function SetRWBL(ByVal strCommand As String, ByVal udtCheckValue As SystemDefWrap.cSystemDef.CHECK_VALUE) As Integer

        ' The lookup is the same exact match as SetParam, and a valid position is used directly as
        ' the SEt09ParamRWBL index.
        Dim intIndex As Integer = Array.IndexOf(gstrCmdSet09, strCommand)

        ' This guard is needed because an unknown command gives -1, which would be out of range
        ' for SEt09ParamRWBL.
        If intIndex >= 0 Then
            ' Unlike the array overload of SetParam, which merges into the stored record, every
            ' field of udtCheckValue overwrites the stored one here, not only intBlind and
            ' blnSelected.
            mclsLimitParam.SEt09ParamRWBL(intIndex) = udtCheckValue
            Return 1
        End If

        Return 0

    End Function
End Class
