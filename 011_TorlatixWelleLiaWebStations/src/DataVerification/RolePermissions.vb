Namespace DataVerification

''' <summary>
''' Each nonzero member is one bit, so a role's rights combine with Or and are tested with And; the
''' gaps between values are unused bits.
''' </summary>
<Flags()>
Public Enum RolePermissions
    ''' <summary>
    ''' Zero, so HasFlag(None) is always true and tells nothing.
    ''' </summary>
    None = &H0&
    NoPermissions = None
    IsHidden = &H1& ' Пользователь этой роли не отображается в списке на сайте авторизации
    IsDisabled = &H2& ' Аккаунт пользователя отключен, или пароль является устаревшим
    AccessToOwnBatchesOnly = &H10& ' В интерфейсах оператора задания показываются только задания из собственных пакетов пользователя
    BatchListBrowsing = &H100& ' Отображение списка пакетов
    BatchCreation = &H200& ' Создание пакетов
    BatchModification = &H400& ' Изменение пакетов
    DocumentLayoutModification = &H800& ' Изменение расположения страниц
    DocumentDataModification = &H1000& ' Изменение данных документов
    TaskCreation = &H10000&  ' Добавление задания вручную
    TaskPostponement = &H20000& ' Задание может быть отложено
    TaskQueueBrowsing = &H40000& ' Отображение списка заданий
    TaskOwnershipChange = &H80000& ' Возможность назначения заданий и пакетов на других операторов. Недоступно для роли «Верификатор»
    RoutingIgnoring = &H100000& ' Отключение автоматической маршрутизации. Имеет эффект только при небольшой лицензии
    PriorityChange = &H200000&
End Enum

End Namespace
