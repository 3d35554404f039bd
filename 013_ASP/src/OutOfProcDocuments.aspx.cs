using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text;
using System.Web;
using System.Web.SessionState;


public partial class OutOfProcDocuments : BasePage, IRequiresSessionState, IMonitoringPage
{
    #region - Свойства -

    /// <summary>
    /// Имя параметра в ViewState, который контролирует состояние регистрации 
    /// параметры или регистрация пакетов
    /// </summary>
    private const string ViewStateStoreParameterName = "serviceStage";

    /// <summary>
    /// Количество пакетов, требующих обработки
    /// </summary>
    private int BatchsForProcessCount;

    /// <summary>
    /// Тип страницы мониторинга
    /// </summary>
    public FCConstants.PageType PageType
    {
        get { return FCConstants.PageType.OutOfProcDocuments; }
    }

    /// <summary>
    /// Признак поддержки сортировки
    /// </summary>
    public bool IsSortable
    {
        get { return false; }
    }

    #endregion
    
    #region Предопределенные обработчики события

    /// <inheritdoc />
    protected void Page_Load(object sender, EventArgs e)
    {
        var userId = Configuration.CurrentUserId;
        // Raises the markup value of 900 to 1200 seconds for every request. Per the markup note,
        // it must stay above the SQL command timeout so a long batch step finishes before the
        // async postback is abandoned.
        mainScriptManager.AsyncPostBackTimeout = 1200;
        var connectionString =  Configuration.CurrentConnectionString;

        var accsess = SqlDBManager.HasAdminPermission(connectionString, userId);

        if (!accsess)
        {
            // Server.Transfer ends the current request, so nothing below runs for a user without
            // admin permission.
            Server.Transfer("AccessDenied.aspx", false);
        }

        if (!IsPostBack)
        {
            timerProgressBar.Enabled = false;
            Configuration.CurrentMenuItem = "SettingsItem";
            loadSuggest();
        }
    }

    /// <summary>
    /// Обновление данных страницы
    /// </summary>
    public void RefreshData()
    {
    }

    /// <summary>
    /// Обработчик события на нажатие кнопки запуска процедуры сканирования документов
    /// </summary>
    protected void btnRunService_Click(object sender, EventArgs e)
    {
        startProcess();
    }

    /// <summary>
    /// Обработчик события на нажатие кнопки прерывания выполняемой процедуры сканирования документов
    /// </summary>
    protected void btnCancel_Click(object sender, EventArgs e)
    {
        cancelProcess();
    }

    /// <summary>
    /// обработчик события тика таймера
    /// реализация циклических обращений к серверу для отображения прогресса выполнения операции
    /// </summary>
    protected void timerProgressBar_Tick(object sender, EventArgs e)
    {
        processIteration();
    }

    /// <summary>
    /// Обработчик события на загрузку панели ожидания
    /// (чтобы исключить отображение ошибок в ней)
    /// </summary>
    protected void UpdateProgress_Load(object sender, EventArgs e)
    {
        // Runs on every request, so an error message stays visible only until the next postback,
        // including the next timer tick.
        lblErrorValue.Text = "";
    }
    #endregion

    #region - Реализация -
    
    /// <summary>
    /// Обновление информации об пакетах, в которых необходим перерасчет ссылок на документы
    /// </summary>
    private void loadSuggest()
    {
        var batchs = SqlDBManager.GetBatchesWithFreeDocuments(Configuration.CurrentConnectionString);

        BatchsForProcessCount = batchs.Rows.Count;
        // Zero found batches shows only the "not found" label and hides the Run button.
        lblNotFound.Visible = (BatchsForProcessCount <= 0);
        lblFound.Visible = (BatchsForProcessCount > 0);
        lblFoundBatchs.Visible = (BatchsForProcessCount > 0);
        btnRunArchive.Visible = BatchsForProcessCount > 0;
        lblCurrentState.Visible = (BatchsForProcessCount > 0);
        lblTimeDescription.Visible = (BatchsForProcessCount > 0);

        if (BatchsForProcessCount > 0)
        {
            // The resource string is a format with one placeholder for the batch count.
            lblFoundBatchs.Text = string.Format(ResourceHelper.LoadResString("SERVICE_MSG_BATCHWITHFREEDOC"), BatchsForProcessCount);
        }
    }

    /// <summary>
    /// Переключение отображения чекбоксов с выбором пакетов
    /// и отображением хода выполения
    /// </summary>
    /// <param name="disabled">
    /// Флаг - выполняется операция.
    /// </param>
    private void disableUserInput(bool disabled)
    {
        btnRunArchive.Visible = !disabled;
        lblTimeDescription.Visible = !disabled;
        btnCancel.Visible = disabled;
    }

    /// <summary>
    /// Прерывание выполняемой операции по команде пользователя
    /// </summary>
    private void cancelProcess()
    {
        ViewState[ViewStateStoreParameterName] = null;
        timerProgressBar.Enabled = false;
        recProgress.Visible = false;
        disableUserInput(false);
        loadSuggest();
        lblCurrentState.Text = ResourceHelper.LoadResString("SERVICE_MSG_USER_CANCEL_OPERATION");
    }

    /// <summary>
    /// Запуск операции: создание контроллера состояний и включение таймера
    /// </summary>
    private void startProcess()
    {
        lblFound.Visible = false;
        recProgress.Visible = true;
        disableUserInput(true);
        // The controller lives in ViewState, so it must stay [Serializable]. It is read back on
        // each tick, and the changes Process makes to it are saved with that tick's response.
        ViewState[ViewStateStoreParameterName] = new ServiceStage(BatchsForProcessCount);
        timerProgressBar.Enabled = true;
    }

    /// <summary>
    /// Выполнение очередного шага операции
    /// </summary>
    private void processIteration()
    {
        // This is null before Run and after Cancel. A tick that arrives after cancelling only
        // switches the timer off.
        if (ViewState[ViewStateStoreParameterName] == null)
        {
            timerProgressBar.Enabled = false;
            return;
        }

        try
        {
            var serviceStage = (ServiceStage)ViewState[ViewStateStoreParameterName];
            lblCurrentState.Text = serviceStage.Process();

            // Stage becomes Complete in the same Process call that returns the completion text.
            // That text is replaced here by the general completion message.
            if (serviceStage.Stage == ServiceStage.ServiceStageType.Complete)
            {
                lblCurrentState.Text = ResourceHelper.LoadResString("SERVICE_MSG_OPERATION_COMPLETE");
                timerProgressBar.Enabled = false;
                lblFoundBatchs.Visible = false;
                disableUserInput(false);
                // An empty error list yields an empty string, which clears any earlier error text.
                lblErrorValue.Text = createErrorDescription(serviceStage.Errors);
                recProgress.Visible = false;
                btnRunArchive.Visible = false;
                lblTimeDescription.Visible = false;
            }
        }
        catch (Exception ex)
        {
            // This also catches failures outside a single batch, such as the batch query or
            // reading a row. The run stops, but the controller stays in ViewState.
            lblErrorValue.Text = createErrorDescription(ex);
            timerProgressBar.Enabled = false;
            disableUserInput(false);
            recProgress.Visible = false;
        }
    }
    
    /// <summary>
    /// Создание описания ошибки на основе Exception
    /// </summary>
    private static string createErrorDescription(Exception ex)
    {
        // Only non-empty parts are added, each followed by <br/>. Only one level of InnerException
        // is shown.
        var sb = new StringBuilder();

        if (!string.IsNullOrEmpty(ex.Message))
        {
            sb.Append(string.Format("{0}<br/>", ex.Message));
        }

        if (!string.IsNullOrEmpty(ex.Source))
        {
            sb.Append(string.Format("{0}<br/>", ex.Source));
        }

        if (!string.IsNullOrEmpty(ex.StackTrace))
        {
            sb.Append(string.Format("{0}<br/>", ex.StackTrace));
        }

        if (ex.InnerException != null)
        {
            if (!string.IsNullOrEmpty(ex.InnerException.Message))
            {
                sb.Append(string.Format("{0}<br/>", ex.InnerException.Message));
            }

            if (!string.IsNullOrEmpty(ex.InnerException.Source))
            {
                sb.Append(string.Format("{0}<br/>", ex.InnerException.Source));
            }

            if (!string.IsNullOrEmpty(ex.InnerException.StackTrace))
            {
                sb.Append(string.Format("{0}<br/>", ex.InnerException.StackTrace));
            }
        }

        return sb.ToString();
    }

    /// <summary>
    /// Создание описания ошибок на основе списка Exception
    /// </summary>
    private string createErrorDescription(List<string> errors)
    {
        // Each error goes on its own <br/>-terminated line. An empty list gives an empty string.
        var sb = new StringBuilder();
        foreach (var error in errors)
        {
            sb.Append(string.Format("{0}<br/>", error));
        }

        return sb.ToString();
    }
    #endregion

    #region - Сервисные классы -
    /// <summary>
    /// Контроллер состояний службы проведения документов
    /// </summary>
    [Serializable]
    class ServiceStage
    {
        /// <summary>
        /// Перечень состояний службы перепроведения сформированных пакетов
        /// </summary>
        public enum ServiceStageType
        {
            /// <summary>
            /// Проведение пакета
            /// </summary>
            ProcessBatch,

            /// <summary>
            /// Обработка завершена
            /// </summary>
            Complete,

            /// <summary>
            /// Ошибка при проведении пакетов
            /// </summary>
            Error
        };
        
        /// <summary>
        /// Перечень фаз службы проведения пакетов
        /// </summary>
        public enum PhaseType
        {
            /// <summary>
            /// Вывод данных
            /// </summary>
            Show,
            
            /// <summary>
            /// Рабочая фаза
            /// </summary>
            Work
        };

        private int batchsCount;
        private int currentBatchId;
        private List<int> processedBatchs = new List<int>();
        private List<string> errors = new List<string>();
        private ServiceStageType stage;

        #region - Свойства -
        /// <summary>
        /// Текущая фаза службы проведения пакетов
        /// </summary>
        public ServiceStageType Stage
        {
            get { return stage; }
            set { stage = value; }
        }
        
        /// <summary>
        /// Список ошибок, возникших при проведении пакетов
        /// </summary>
        public List<string> Errors
        {
            get { return errors; }
            set { errors = value; }
        }
        #endregion

        #region - Построение -
        /// <summary>
        /// Needed as a parameterless constructor. Without arguments, batchsCount stays 0.
        /// </summary>
        public ServiceStage()
        {
        }

        /// <summary>
        /// Конструктор, инициализирующий объект контроллера
        /// </summary>
        public ServiceStage(int _batchsCount)
        {
            batchsCount = _batchsCount;
        }
        #endregion

        #region - Реализация -
        /// <summary>
        /// Выполнение очередного шага в соответствии с текущим состоянием
        /// </summary>
        public string Process()
        {
            var result = "";
            // Stage defaults to ProcessBatch, the first enum member. Complete and Error do no work
            // and return an empty string.
            switch (stage)
            {
                case ServiceStageType.ProcessBatch:
                    result = processBatch();
                    break;
            }

            return result;
        }

        /// <summary>
        /// Последовательное проведение отмеченных пакетов 
        /// </summary>
        private string processBatch()
        {
            var result = "";
            var batchName = "";
            // Zero means no batch is selected, so each batch takes two ticks: one picks it and one
            // processes it. For example, 3 batches need 3 × 2 + 1 = 7 ticks, with the last tick
            // finding nothing and setting Complete. This relies on no batch having Id 0.
            if (currentBatchId == 0)
            {
                currentBatchId = getNextBatchId(out batchName);

                if (currentBatchId != 0)
                {
                    // The shown number is the 1-based position of the batch about to be processed.
                    return string.Format(ResourceHelper.LoadResString("SERVICE_MSG_BATCH_PROCESSING"), processedBatchs.Count + 1);
                }
                //не осталось пакетов для проведения
                stage = ServiceStageType.Complete;
                return ResourceHelper.LoadResString("SERVICE_MSG_BATCHS_PROCESSING_COMPLETE");
            }
            
            #region Проведение документов текущего пакета
            // The batch is recorded before the attempt, so a batch that fails is not picked again
            // in this run. Its error is kept and the run moves on.
            processedBatchs.Add(currentBatchId);
            
            try
            {
                new ApplicationServerHelper().CreateTasksForFreeDocuments(currentBatchId);
            }
            catch (Exception ex)
            {
                // A failure in one batch is stored as text with its Id and message and does not
                // stop the run.
                errors.Add(string.Format(ResourceHelper.LoadResString("SERVICE_MSG_BATCH_PROCESSING_ERROR"), currentBatchId, ex.Message));
            }

            result = ResourceHelper.LoadResString("SERVICE_MSG_BATCHS_PROCESSING_COMPLETE");

            //итерация закончена, запрошено состояние - ожидание команды
            currentBatchId = 0;

            return result;
            #endregion
        }

        /// <summary>
        /// Возвращает следующий id пакета на проведение
        /// </summary>
        private int getNextBatchId(out string name)
        {
            name = "";
            // The list is re-queried on every pick, so batches that gain free documents during the
            // run are included. Batches already handled in this run are skipped, even if they
            // still hold free documents.
            var batchs = SqlDBManager.GetBatchesWithFreeDocuments(Configuration.CurrentConnectionString);
            
            foreach (DataRow row in batchs.Rows)
            {
                var nextId = Convert.ToInt32(row["BatchId"]);
                if (processedBatchs.Exists(id => id == nextId))
                {
                    continue;
                }

                // A DBNull name fails this cast, and the exception reaches processIteration's
                // catch.
                name = (string)row["Name"];
                return nextId;
            }

            // Zero signals that no unprocessed batch remains.
            return 0;
        }
        #endregion
    }
    #endregion
}
