package com.mireno.demo.validation;

import java.lang.annotation.*;

import jakarta.validation.*;
import jakarta.validation.constraints.Pattern;

@Pattern(regexp = "[^\\\\/:*?\"<>|~]*")
@ReportAsSingleViolation
@Constraint(validatedBy = {})
@Target({ElementType.FIELD, ElementType.METHOD})
@Retention(RetentionPolicy.RUNTIME)
public @interface CheckHalfNotDirMoji {
	String message() default "フォルダ名に使えない文字を使わないでください。";
	Class<?>[] groups() default {};
	Class<? extends Payload>[] payload() default {};
}
