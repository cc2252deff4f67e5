-- The program's database: every table the program's code reads and writes.
-- tbDBVersion is created by the upgrade module (mdlUpgrade / modDbUpgrade) at start.

-- Users and roles

-- Jobs, job stages, job statuses, product types

-- Rigs, yards, locations, states, regions

-- Documents, projects, tasks, schedules
