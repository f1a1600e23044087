-- The audit events that the admin site, the portal and the Windows service log.
CREATE TABLE audit_event (
    event_time timestamp NOT NULL,
    platform integer NOT NULL,              -- 0 Administration, 1 Portal, 2 Windows Service
    activity_type varchar(100) NOT NULL     -- as in the Audit Activity list
);
