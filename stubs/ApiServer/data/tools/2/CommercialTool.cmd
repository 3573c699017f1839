@echo Commercial Tool 2.1 is running with licence hash %1.
@pause
