''' <summary>
''' Message texts: info_Text names a row of the three tables, which stay aligned.
''' </summary>
Module InfoText
    Public Enum info_Text
        提示
        警告
        保存
        新建
        未连接
        已连接
        严重故障
        一般告警
        通讯已连接是否读取配置
        请选择正确的控制器型号
        确认将配置写入模块_非专业人员请勿操作
        文件保存成功
        文件保存失败
        打开文件时出错
        文件类型错误
        应用程序已打开
        写入数据失败
        模块配置写入完成
        缺少字库文件_请与厂家联系
        模块配置读取完成
        读取数据失败
        密码错误
        遥控不使能
        遥调不使能
        通讯失败
        操作已取消
    End Enum

    Public info_Text_C() As String = {
        "提示",
        "警告",
        "保存",
        "新建配置将替换当前配置，是否继续？",
        "未连接",
        "已连接",
        "  严 重 故 障  ",
        " 一 般 告 警 ",
        "通讯已连接，是否读取配置？",
        "请选择正确的控制器型号",
        "确认将配置写入模块？非专业人员请勿操作！",
        "文件保存成功",
        "文件保存失败",
        "打开文件时出错",
        "文件类型错误",
        "应用程序已打开",
        "写入数据失败",
        "模块配置写入完成",
        "缺少字库文件，请与厂家联系",
        "模块配置读取完成",
        "读取数据失败",
        "密码错误",
        "遥控不使能",
        "遥调不使能",
        "通讯失败",
        "操作已取消"}

    Public info_Text_TW() As String = {
        "提示",
        "警告",
        "保存",
        "新建配置將替換當前配置，是否繼續？",
        "未連接",
        "已連接",
        "  嚴 重 故 障  ",
        " 一 般 告 警 ",
        "通訊已連接，是否讀取配置？",
        "請選擇正確的控制器型號",
        "確認將配置寫入模塊？非專業人員請勿操作！",
        "文件保存成功",
        "文件保存失敗",
        "打開文件時出錯",
        "文件類型錯誤",
        "應用程式已打開",
        "寫入數據失敗",
        "模塊配置寫入完成",
        "缺少字庫文件，請與廠家聯繫",
        "模塊配置讀取完成",
        "讀取數據失敗",
        "密碼錯誤",
        "遙控不使能",
        "遙調不使能",
        "通訊失敗",
        "操作已取消"}

    Public info_Text_E() As String = {
        "Prompt",
        "Warning",
        "Save",
        "A new configuration replaces the current one. Continue?",
        "Not connected",
        "Connected",
        "  Fault Alarm  ",
        " Warning Alarm ",
        "Connected. Read the configuration?",
        "Please select the correct controller model",
        "Write the configuration to the module? Qualified personnel only!",
        "File saved",
        "Failed to save the file",
        "Error opening the file",
        "Wrong file type",
        "The application is already running",
        "Failed to write data",
        "Configuration written to the module",
        "Glyph file missing, please contact the manufacturer",
        "Configuration read from the module",
        "Failed to read data",
        "Wrong password",
        "Remote control is disabled",
        "Remote adjustment is disabled",
        "Communication failed",
        "Cancelled"}
End Module
